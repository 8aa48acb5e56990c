' Adapts a tree of BaseNode objects to the Aga.Controls ITreeModel interface so a tree view can
' browse it. Paths are built by climbing Parent links up to the root, and they are resolved by
' matching each path element, by identity, against the children of the level above. GetChildren
' and ProcessChildren give the view each child list: nodes whose GroupName is "SC2" go to an
' overridable hook, and all other nodes return their own collection. Every event shares one lazily
' created EventHandlerList keyed by EVENT_LOAD, EVENT_SYNC or literal names. The On... helpers
' raise an event only when that list exists and holds a handler, and they turn a Cancel flag into
' a Nothing or False result.
Option Explicit On
Option Infer Off
Option Strict On

Imports System.Windows.Forms
Imports Aga.Controls.Tree
Imports System.Data.Common
Imports Jallavik.Macchine.Core.UI.Tree.Events

Namespace UI.Tree.Models

    Partial Public Class BaseProcessoMarcaturaTreeModel
        Implements Aga.Controls.Tree.ITreeModel, Jallavik.Macchine.Core.UI.Tree.Events.ITreeModelEventHelper

#Region "ITreeModel"

#Region "Properties"

        ''' <summary>
        ''' The node given to the constructor. It never appears inside a TreePath, which is why
        ''' GetPath stops before reaching it and FindNode maps an empty path back to it.
        ''' </summary>
        Public ReadOnly Property Root As BaseNode
            Get
                Return Me._root
            End Get
        End Property

        ''' <summary>
        ''' Created on first read, so a model that never asks for it never allocates one. It is
        ''' overridable so a derived model can supply its own node.
        ''' </summary>
        Protected Overridable ReadOnly Property Trash As BaseNode
            Get
                If Me._trash Is Nothing Then Me._trash = New BaseNode
                Return Me._trash
            End Get
        End Property

        ''' <summary>
        ''' The top-level nodes are the root's children, and the root itself is not one of them.
        ''' This matches how TreePath arrays start at a top-level node.
        ''' </summary>
        Public ReadOnly Property Nodes As System.Collections.ObjectModel.Collection(Of BaseNode)
            Get
                Return Me._root.Nodes
            End Get
        End Property

        ''' <summary>
        ''' Created lazily on first access, like Trash and Events. The constructor resets the field
        ''' to Nothing so the first read builds a fresh factory.
        ''' </summary>
        Public ReadOnly Property Factory As BaseNodeFactory
            Get
                If Me._factory Is Nothing Then Me._factory = New BaseNodeFactory
                Return Me._factory
            End Get
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' Climbs from node to the root, pushing each node. Stack.ToArray returns items in pop
        ''' order, so the array runs from the top-level ancestor down to node. Example: for root
        ''' &gt; A &gt; B, B is pushed, then A, and ToArray gives {A, B}. The node must be the root
        ''' or reachable from it through Parent links.
        ''' </summary>
        Public Function GetPath(ByVal node As BaseNode) As TreePath
            ' The root maps to the empty path, which is exactly the case FindNode turns back into
            ' the root.
            If node Is Me._root Then
                Return TreePath.Empty
            Else
                Dim stack As New Stack(Of Object)
                ' Uses reference identity (Is), so two distinct nodes with equal contents are
                ' never confused.
                Do While Not node Is Me._root
                    stack.Push(node)
                    node = node.Parent
                Loop
                Return New TreePath(stack.ToArray)
            End If
        End Function

        ''' <summary>
        ''' The inverse of GetPath. An empty path gives the root; any other path is walked level by
        ''' level from the root, and the result is Nothing when some element is not found under its
        ''' expected parent.
        ''' </summary>
        Public Function FindNode(ByVal path As TreePath) As BaseNode
            If path.IsEmpty Then
                Return Me._root
            Else
                Return Me.priFindNode(Me._root, path, 0)
            End If
        End Function

        ''' <summary>
        ''' This base version returns Nothing, so a node in group "SC2" shows no children unless a
        ''' derived model overrides this hook.
        ''' </summary>
        Protected Overridable Function proGetChildrenRaccoltePericoli(ByRef nParent As BaseNode) As IEnumerable
            Return Nothing
        End Function

        ''' <summary>
        ''' Recursive step. At level iLevel it scans nRoot's children for the one that Is
        ''' tPath.FullPath(iLevel). It returns that child at the last level, otherwise it descends
        ''' one level. Example: for path {A, B}, level 0 finds A among the root's children, and
        ''' level 1 finds B among A's children. Since 1 equals Length - 1, it returns B.
        ''' </summary>
        Private Function priFindNode(ByVal nRoot As BaseNode, ByVal tPath As TreePath, ByVal iLevel As Integer) As BaseNode
            For Each nChild As BaseNode In nRoot.Nodes
                ' Every path element must be a BaseNode, because DirectCast throws
                ' InvalidCastException for any other type.
                If nChild Is DirectCast(tPath.FullPath(iLevel), BaseNode) Then
                    If iLevel = tPath.FullPath.Length - 1 Then
                        Return nChild
                    Else
                        ' Returns at the first identical child, so a miss deeper down yields
                        ' Nothing without trying the remaining siblings.
                        Return priFindNode(nChild, tPath, iLevel + 1)
                    End If
                End If
            Next
            ' Reached when no child at this level matches, including when nRoot has no children at
            ' all.
            Return Nothing ' Not found
        End Function

#End Region

#Region "ITreeModel"

        ''' <summary>
        ''' Entry point the tree view calls to expand a node. A path that does not resolve gives
        ''' Nothing instead of an exception, unlike IsLeaf.
        ''' </summary>
        Public Function GetChildren(tPath As TreePath) As System.Collections.IEnumerable Implements ITreeModel.GetChildren
            Dim enumerChildren As System.Collections.IEnumerable = Nothing
            Dim nParent As BaseNode = Me.FindNode(tPath)
            If Not nParent Is Nothing Then
                ''''''''''''''''
                ' Rev. 19580 Disabilito la gestione degli eventi di "Loading" e "Syncing" fino al completamento del caricameno del nodo padre, 
                '   poiché avvengono prima di completare l'elenco degli utenti nei Gruppi (tipo di Gruppo AZ)
                Dim iTreeModel As ITreeModelEventHelper = If(
                    Not nParent.Model Is Nothing AndAlso TypeOf nParent.Model Is ITreeModelEventHelper,
                    DirectCast(nParent.Model, ITreeModelEventHelper), Nothing)
                ' The event helper is the parent node's Model, which may be a different model than
                ' Me. boEventEnabled keeps that model's previous SuspendEvents value, not an
                ' "enabled" state, so it can be restored afterwards.
                Dim boEventEnabled As Boolean = False
                If Not iTreeModel Is Nothing Then
                    ' Suspension is forced on while the children are produced. Events raised
                    ' during loading therefore wait until the parent's child list is complete, as
                    ' the Italian note above explains.
                    boEventEnabled = iTreeModel.SuspendEvents
                    iTreeModel.SuspendEvents = True
                End If
                ''''''''''''''''
                enumerChildren = Me.ProcessChildren(nParent, Nothing)
                ''''''''''''''''
                ' Rev. 19580 Disabilito la gestione degli eventi di "Loading" e "Syncing" fino al completamento del caricameno del nodo padre
                If Not iTreeModel Is Nothing Then
                    ' Restores the saved value instead of writing False, so nested loads keep an
                    ' outer suspension. Example: if an outer call already set True, the inner call
                    ' saves True and puts True back, and events stay suspended until the outer
                    ' call restores False.
                    iTreeModel.SuspendEvents = boEventEnabled
                End If
                ''''''''''''''''
            End If
            ' Nothing when the path does not resolve. Otherwise it is whatever ProcessChildren
            ' chose, which can also be Nothing for an "SC2" node.
            Return enumerChildren
        End Function

        ''' <summary>
        ''' Reports the leaf flag of the resolved node. An unknown path throws ArgumentException
        ''' here, whereas GetChildren quietly returns Nothing.
        ''' </summary>
        Public Function IsLeaf(treePath As TreePath) As Boolean Implements ITreeModel.IsLeaf
            Dim nChild As BaseNode = Me.FindNode(treePath)
            If Not nChild Is Nothing Then
                Return nChild.IsLeaf
            Else
                Throw New ArgumentException("treePath")
            End If
        End Function

        ''' <summary>
        ''' The list is created on first read. The On... helpers test the _events field before
        ''' calling this getter, so raising an event with no subscribers never allocates the list.
        ''' </summary>
        Public ReadOnly Property Events As System.ComponentModel.EventHandlerList Implements ITreeModelEventHelper.Events
            Get
                If Me._events Is Nothing Then Me._events = New System.ComponentModel.EventHandlerList
                Return Me._events
            End Get
        End Property

        ''' <summary>
        ''' Only stores the flag. GetChildren switches it on the parent node's model while children
        ''' are produced.
        ''' </summary>
        Public Property SuspendEvents As Boolean Implements ITreeModelEventHelper.SuspendEvents
            Get
                Return boSuspendEvents
            End Get
            Set(value As Boolean)
                boSuspendEvents = value
            End Set
        End Property

        ''' <summary>
        ''' Same resolution as GetChildren, but it leaves SuspendEvents untouched.
        ''' </summary>
        Public Function ProcessChildren(tPath As TreePath) As IEnumerable Implements ITreeModelEventHelper.ProcessChildren
            Dim enumerChildren As IEnumerable = Nothing
            Dim nParent As BaseNode = Me.FindNode(tPath)
            If Not nParent Is Nothing Then enumerChildren = Me.ProcessChildren(nParent, Nothing)
            Return enumerChildren
        End Function

        ''' <summary>
        ''' Picks the child source by group. "SC2" nodes get their children from
        ''' proGetChildrenRaccoltePericoli, and all other nodes return their Nodes collection.
        ''' nParent must not be Nothing, because GroupName is read first; both callers above check
        ''' this.
        ''' </summary>
        Public Function ProcessChildren(ByVal nParent As BaseNode, ByVal delEvent As [Delegate]) As IEnumerable Implements ITreeModelEventHelper.ProcessChildren
            Dim enumerChildren As IEnumerable = Nothing
            If nParent.GroupName = "SC2" Then
                enumerChildren = Me.proGetChildrenRaccoltePericoli(nParent)
            Else
                enumerChildren = nParent.Nodes
            End If
            Return enumerChildren
        End Function

#Region "ITreeModel Events Raise"

        ''' <summary>
        ''' Every custom event below follows this pattern. AddHandler stores the first handler under
        ''' its key and combines later ones with Delegate.Combine. RemoveHandler subtracts with
        ''' Delegate.Remove, which leaves Nothing after the last handler goes, so the On... helpers
        ''' then see no subscribers. RaiseEvent reads the current delegate and calls it only when
        ''' present.
        ''' </summary>
        Public Custom Event DataLoading As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataLoadingCancelEventArgs) Implements ITreeModelEventHelper.DataLoading
            AddHandler(ByVal value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataLoadingCancelEventArgs))
                Dim handler As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataLoadingCancelEventArgs) = CType(Me.Events(EVENT_LOAD), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataLoadingCancelEventArgs))
                If handler Is Nothing Then
                    Me.Events.AddHandler(EVENT_LOAD, value)
                Else
                    Me.Events(EVENT_LOAD) = [Delegate].Combine(handler, value)
                End If
            End AddHandler
            RemoveHandler(ByVal value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataLoadingCancelEventArgs))
                Dim handler As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataLoadingCancelEventArgs) = CType(Me.Events(EVENT_LOAD), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataLoadingCancelEventArgs))
                If handler Is Nothing Then
                    Me.Events.RemoveHandler(EVENT_LOAD, value)
                Else
                    Me.Events(EVENT_LOAD) = [Delegate].Remove(handler, value)
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Aga.Controls.Tree.ITreeModel, ByVal e As BaseTreeModelDataLoadingCancelEventArgs)
                Dim handler As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataLoadingCancelEventArgs) = CType(Me.Events(EVENT_LOAD), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataLoadingCancelEventArgs))
                If Not handler Is Nothing Then handler(sender, e)
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Asks a DataLoading subscriber for a reader that supplies a node's data. The result is
        ''' Nothing when there is no list or no handler, or when a handler cancels. A Nothing node
        ''' raises args built without a node.
        ''' </summary>
        Friend Function OnDataLoading(nNode As BaseNode) As DbDataReader Implements ITreeModelEventHelper.OnDataLoading
            Dim resultDataReader As DbDataReader
            ' Tests the field first so the Events getter does not create an empty list just to
            ' find it has no handler.
            If Not Me._events Is Nothing AndAlso Not Me.Events(EVENT_LOAD) Is Nothing Then
                Dim e As BaseTreeModelDataLoadingCancelEventArgs = If(
                    nNode Is Nothing, New BaseTreeModelDataLoadingCancelEventArgs,
                    New BaseTreeModelDataLoadingCancelEventArgs(nNode))
                RaiseEvent DataLoading(Me, e)
                ' Cancel takes precedence: any reader a handler assigned before cancelling is
                ' discarded.
                If e.Cancel Then
                    resultDataReader = Nothing
                Else
                    resultDataReader = e.DataReader
                End If
            Else
                resultDataReader = Nothing
            End If
            Return resultDataReader
        End Function

        ''' <summary>
        ''' Same pattern as DataLoading, stored under EVENT_SYNC.
        ''' </summary>
        Public Custom Event DataSyncing As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs) Implements ITreeModelEventHelper.DataSyncing
            AddHandler(ByVal value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs))
                Dim handler As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs) = CType(Me.Events(EVENT_SYNC), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs))
                If handler Is Nothing Then
                    Me.Events.AddHandler(EVENT_SYNC, value)
                Else
                    Me.Events(EVENT_SYNC) = [Delegate].Combine(handler, value)
                End If
            End AddHandler
            RemoveHandler(ByVal value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs))
                Dim handler As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs) = CType(Me.Events(EVENT_SYNC), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs))
                If handler Is Nothing Then
                    Me.Events.RemoveHandler(EVENT_SYNC, value)
                Else
                    Me.Events(EVENT_SYNC) = [Delegate].Remove(handler, value)
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Aga.Controls.Tree.ITreeModel, ByVal e As BaseTreeModelDataSyncingCancelEventArgs)
                Dim handler As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs) = CType(Me.Events(EVENT_SYNC), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs))
                If Not handler Is Nothing Then handler(sender, e)
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Counterpart of OnDataLoading that returns the handler's SourceRows. It returns Nothing
        ''' when there is no handler, when a handler cancels, or when SourceRows was left unset.
        ''' </summary>
        Friend Function OnDataSyncing(nNode As BaseNode) As DataRow() Implements ITreeModelEventHelper.OnDataSyncing
            Dim resultDataRows As DataRow()
            If Not Me._events Is Nothing AndAlso Not Me.Events(EVENT_SYNC) Is Nothing Then
                Dim e As BaseTreeModelDataSyncingCancelEventArgs = If(
                    nNode Is Nothing, New BaseTreeModelDataSyncingCancelEventArgs,
                    New BaseTreeModelDataSyncingCancelEventArgs(nNode))
                RaiseEvent DataSyncing(Me, e)
                If e.Cancel Then
                    resultDataRows = Nothing
                Else
                    resultDataRows = e.SourceRows
                End If
            Else
                resultDataRows = Nothing
            End If
            Return resultDataRows
        End Function

        ''' <summary>
        ''' Keyed by the literal "CheckStateGetting". The accessors and OnCheckStateGetting must use
        ''' the same string, or handlers would never be found.
        ''' </summary>
        Public Custom Event CheckStateGetting As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs) Implements ITreeModelEventHelper.CheckStateGetting
            AddHandler(ByVal value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
                Dim handler As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs) = CType(Me.Events("CheckStateGetting"), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
                If handler Is Nothing Then
                    Me.Events.AddHandler("CheckStateGetting", value)
                Else
                    Me.Events("CheckStateGetting") = [Delegate].Combine(handler, value)
                End If
            End AddHandler
            RemoveHandler(ByVal value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
                Dim handler As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs) = CType(Me.Events("CheckStateGetting"), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
                If handler Is Nothing Then
                    Me.Events.RemoveHandler("CheckStateGetting", value)
                Else
                    Me.Events("CheckStateGetting") = [Delegate].Remove(handler, value)
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Aga.Controls.Tree.ITreeModel, ByVal e As BaseTreeModelDataCheckStateCancelEventArgs)
                Dim handler As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs) = CType(Me.Events("CheckStateGetting"), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
                If Not handler Is Nothing Then handler(sender, e)
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Returns the args object itself, so the caller reads the CheckState a handler filled in.
        ''' It returns Nothing both when there is no handler and when a handler cancels, so the
        ''' caller cannot tell these two cases apart.
        ''' </summary>
        Friend Function OnCheckStateGetting(nNode As BaseNode) As BaseTreeModelDataCheckStateCancelEventArgs Implements ITreeModelEventHelper.OnCheckStateGetting
            Dim er As BaseTreeModelDataCheckStateCancelEventArgs = Nothing
            If Not Me._events Is Nothing AndAlso Not Me.Events("CheckStateGetting") Is Nothing Then
                er = New BaseTreeModelDataCheckStateCancelEventArgs(nNode)
                RaiseEvent CheckStateGetting(Me, er)
                If er.Cancel Then
                    Return Nothing
                Else
                    Return er
                End If
            Else
                Return er
            End If
        End Function

        ''' <summary>
        ''' Same pattern, keyed by the literal "CheckStatePutting".
        ''' </summary>
        Public Custom Event CheckStatePutting As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs) Implements ITreeModelEventHelper.CheckStatePutting
            AddHandler(ByVal value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
                Dim handler As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs) = CType(Me.Events("CheckStatePutting"), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
                If handler Is Nothing Then
                    Me.Events.AddHandler("CheckStatePutting", value)
                Else
                    Me.Events("CheckStatePutting") = [Delegate].Combine(handler, value)
                End If
            End AddHandler
            RemoveHandler(ByVal value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
                Dim handler As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs) = CType(Me.Events("CheckStatePutting"), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
                If handler Is Nothing Then
                    Me.Events.RemoveHandler("CheckStatePutting", value)
                Else
                    Me.Events("CheckStatePutting") = [Delegate].Remove(handler, value)
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Aga.Controls.Tree.ITreeModel, ByVal e As BaseTreeModelDataCheckStateCancelEventArgs)
                Dim handler As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs) = CType(Me.Events("CheckStatePutting"), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
                If Not handler Is Nothing Then handler(sender, e)
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Lets subscribers approve or veto a check-state change. It starts as True, so with no
        ''' handler the change is allowed, and it returns Not Cancel after raising. Example: a
        ''' handler that sets Cancel gives False, and one that does nothing gives True.
        ''' </summary>
        Friend Function OnCheckStatePutting(nNode As BaseNode, iNewCheckValue As CheckState) As Boolean Implements ITreeModelEventHelper.OnCheckStatePutting
            Dim er As Boolean = True
            If Not Me._events Is Nothing AndAlso Not Me.Events("CheckStatePutting") Is Nothing Then
                Dim e As New BaseTreeModelDataCheckStateCancelEventArgs(nNode)
                ' The proposed value is set before raising so handlers can judge the new state,
                ' not the current one.
                e.CheckState = iNewCheckValue
                RaiseEvent CheckStatePutting(Me, e)
                er = Not e.Cancel
            End If
            Return er
        End Function

        ''' <summary>
        ''' Forwards ready-made args to NodesChanged subscribers. Nothing is raised while no handler
        ''' is registered.
        ''' </summary>
        Friend Sub OnNodesChanged(args As Aga.Controls.Tree.TreeModelEventArgs) Implements ITreeModelEventHelper.OnNodesChanged
            If Not Me._events Is Nothing AndAlso Not Me.Events("NodesChanged") Is Nothing Then
                RaiseEvent NodesChanged(Me, args)
            End If
        End Sub

        ''' <summary>
        ''' Reports one changed node. The args carry the parent's path, a one-element index array
        ''' holding the node's Index, and the node itself. A Nothing node or a node without a
        ''' Parent, such as the root, raises nothing.
        ''' </summary>
        Friend Sub OnNodesChanged(nNode As BaseNode) Implements ITreeModelEventHelper.OnNodesChanged
            If Not Me._events Is Nothing AndAlso Not Me.Events("NodesChanged") Is Nothing Then
                If Not nNode Is Nothing AndAlso Not nNode.Parent Is Nothing Then
                    Dim parentpath As TreePath = Me.GetPath(nNode.Parent)
                    If Not parentpath Is Nothing Then
                        Dim args As Aga.Controls.Tree.TreeModelEventArgs = New Aga.Controls.Tree.TreeModelEventArgs(parentpath, New Integer() {nNode.Index}, New Object() {nNode})
                        Me.OnNodesChanged(args)
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' The ITreeModel event the tree view listens to for repainting changed nodes. It is stored
        ''' under "NodesChanged", which both OnNodesChanged overloads check.
        ''' </summary>
        Public Custom Event NodesChanged As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs) Implements ITreeModel.NodesChanged
            AddHandler(ByVal value As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
                Dim handler As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs) = CType(Me.Events("NodesChanged"), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
                If handler Is Nothing Then
                    Me.Events.AddHandler("NodesChanged", value)
                Else
                    Me.Events("NodesChanged") = [Delegate].Combine(handler, value)
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
                Dim handler As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs) = CType(Me.Events("NodesChanged"), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
                If handler Is Nothing Then
                    Me.Events.RemoveHandler("NodesChanged", value)
                Else
                    Me.Events("NodesChanged") = [Delegate].Remove(handler, value)
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As Aga.Controls.Tree.TreeModelEventArgs)
                Dim handler As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs) = CType(Me.Events("NodesChanged"), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
                If Not handler Is Nothing Then handler(sender, e)
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Public, unlike the other raisers. It passes the caller's args unchanged; the path inside
        ''' them tells listeners which subtree to reload.
        ''' </summary>
        Public Sub OnStructureChanged(ByVal args As Aga.Controls.Tree.TreePathEventArgs) Implements ITreeModelEventHelper.OnStructureChanged
            If Not Me._events Is Nothing AndAlso Not Me.Events("StructureChanged") Is Nothing Then
                RaiseEvent StructureChanged(Me, args)
            End If
        End Sub

        ''' <summary>
        ''' Same pattern, keyed by "StructureChanged"; it implements ITreeModel.StructureChanged.
        ''' </summary>
        Public Custom Event StructureChanged As EventHandler(Of Aga.Controls.Tree.TreePathEventArgs) Implements Aga.Controls.Tree.ITreeModel.StructureChanged
            AddHandler(ByVal value As EventHandler(Of Aga.Controls.Tree.TreePathEventArgs))
                Dim handler As EventHandler(Of Aga.Controls.Tree.TreePathEventArgs) = CType(Me.Events("StructureChanged"), EventHandler(Of Aga.Controls.Tree.TreePathEventArgs))
                If handler Is Nothing Then
                    Me.Events.AddHandler("StructureChanged", value)
                Else
                    Me.Events("StructureChanged") = [Delegate].Combine(handler, value)
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of Aga.Controls.Tree.TreePathEventArgs))
                Dim handler As EventHandler(Of Aga.Controls.Tree.TreePathEventArgs) = CType(Me.Events("StructureChanged"), EventHandler(Of Aga.Controls.Tree.TreePathEventArgs))
                If handler Is Nothing Then
                    Me.Events.RemoveHandler("StructureChanged", value)
                Else
                    Me.Events("StructureChanged") = [Delegate].Remove(handler, value)
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As System.Object, ByVal e As Aga.Controls.Tree.TreePathEventArgs)
                Dim handler As EventHandler(Of Aga.Controls.Tree.TreePathEventArgs) = CType(Me.Events("StructureChanged"), EventHandler(Of Aga.Controls.Tree.TreePathEventArgs))
                If Not handler Is Nothing Then handler(sender, e)
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Reports one inserted node. index should be the position the node now holds under parent,
        ''' and parent must be in this tree because its path is built with GetPath.
        ''' </summary>
        Friend Sub OnNodeInserted(parent As BaseNode, index As Integer, node As BaseNode) Implements ITreeModelEventHelper.OnNodeInserted
            If Not Me._events Is Nothing AndAlso Not Me.Events("NodesInserted") Is Nothing Then
                Dim args As New Aga.Controls.Tree.TreeModelEventArgs(Me.GetPath(parent), New Integer() {index}, New Object() {node})
                RaiseEvent NodesInserted(Me, args)
            End If
        End Sub

        ''' <summary>
        ''' Same pattern, keyed by "NodesInserted"; OnNodeInserted checks this same key.
        ''' </summary>
        Public Custom Event NodesInserted As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs) Implements Aga.Controls.Tree.ITreeModel.NodesInserted
            AddHandler(ByVal value As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
                Dim handler As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs) = CType(Me.Events("NodesInserted"), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
                If handler Is Nothing Then
                    Me.Events.AddHandler("NodesInserted", value)
                Else
                    Me.Events("NodesInserted") = [Delegate].Combine(handler, value)
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
                Dim handler As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs) = CType(Me.Events("NodesInserted"), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
                If handler Is Nothing Then
                    Me.Events.RemoveHandler("NodesInserted", value)
                Else
                    Me.Events("NodesInserted") = [Delegate].Remove(handler, value)
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As System.Object, ByVal e As Aga.Controls.Tree.TreeModelEventArgs)
                Dim handler As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs) = CType(Me.Events("NodesInserted"), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
                If Not handler Is Nothing Then handler(sender, e)
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Reports one removed node with the index it held. parent must still be attached to the
        ''' tree, because GetPath climbs from it to the root.
        ''' </summary>
        Friend Sub OnNodeRemoved(parent As BaseNode, index As Integer, node As BaseNode) Implements ITreeModelEventHelper.OnNodeRemoved
            If Not Me._events Is Nothing AndAlso Not Me.Events("NodesRemoved") Is Nothing Then
                Dim args As New Aga.Controls.Tree.TreeModelEventArgs(Me.GetPath(parent), New Integer() {index}, New Object() {node})
                RaiseEvent NodesRemoved(Me, args)
            End If
        End Sub

        ''' <summary>
        ''' Same pattern, keyed by "NodesRemoved"; OnNodeRemoved checks this same key.
        ''' </summary>
        Public Custom Event NodesRemoved As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs) Implements Aga.Controls.Tree.ITreeModel.NodesRemoved
            AddHandler(ByVal value As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
                Dim handler As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs) = CType(Me.Events("NodesRemoved"), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
                If handler Is Nothing Then
                    Me.Events.AddHandler("NodesRemoved", value)
                Else
                    Me.Events("NodesRemoved") = [Delegate].Combine(handler, value)
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
                Dim handler As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs) = CType(Me.Events("NodesRemoved"), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
                If handler Is Nothing Then
                    Me.Events.RemoveHandler("NodesRemoved", value)
                Else
                    Me.Events("NodesRemoved") = [Delegate].Remove(handler, value)
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As System.Object, ByVal e As Aga.Controls.Tree.TreeModelEventArgs)
                Dim handler As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs) = CType(Me.Events("NodesRemoved"), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
                If Not handler Is Nothing Then handler(sender, e)
            End RaiseEvent
        End Event

#End Region

#End Region

#End Region

#Region "Constructor"

        ''' <summary>
        ''' The root must not be Nothing, since its Model is set at once. Linking it back to this
        ''' model lets code holding a node reach the model's event helper, as GetChildren does
        ''' through nParent.Model. The parameter is ByRef, but the constructor only reads it.
        ''' </summary>
        Public Sub New(ByRef nRootNew As BaseNode)
            _root = nRootNew
            _root.Model = Me
            ' These fields start empty so the lazy getters for Trash, Factory and Events build
            ' them on first use. Event raising stays off until a handler subscribes.
            _trash = Nothing
            _factory = Nothing
            _events = Nothing
            boSuspendEvents = False
        End Sub

#End Region

    End Class

End Namespace
