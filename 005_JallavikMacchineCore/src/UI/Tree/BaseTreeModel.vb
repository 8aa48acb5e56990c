' Serves a hierarchical node tree to an Aga.Controls tree view through ITreeModel, loading
' children lazily whenever the view asks for them. GetChildren resolves the requested path with
' FindNode and picks a loader by node kind. The root and generic nodes ask DataLoading subscribers
' for a DbDataReader through OnDataLoading, then merge its rows into the existing children by
' GUID: they sync changed nodes, insert new ones and finally prune with proCleanNode. Machine and
' ordered-FT nodes delegate to their own ordered models instead. Every event handler lives in the
' shared Events list, keyed by event name, and the Friend On* helpers let nodes report inserts,
' removals and changes back to the view.
Imports Aga.Controls.Tree
Imports Jallavik.Framework.App

Namespace UI.Tree
    ''' <summary>
    ''' TreeModel 
    ''' </summary>
    Public Class BaseTreeModel
        Implements ITreeModel

#Region " ITreeModel Members "

#Region " buildTreePath "

        ''' <summary>
        ''' Invisible top of the tree: it is created in the constructor, maps to TreePath.Empty and
        ''' is not included in any path built by GetPath.
        ''' </summary>
        Private _root As BaseNode = Nothing
        ''' <summary>
        ''' Holding node for children pruned by proCleanNode; it stays Nothing until Trash is first
        ''' read.
        ''' </summary>
        Private _trash As BaseNode = Nothing

        Public ReadOnly Property Root() As BaseNode
            Get
                Return _root
            End Get
        End Property

        ''' <summary>
        ''' Nodes eliminati dal TreeModel e memorizzati in questo nodo
        ''' </summary>
        Protected Overridable ReadOnly Property Trash() As BaseNode
            Get
                ' Created lazily on first access, so a model that never prunes anything never
                ' allocates it.
                If _trash Is Nothing Then
                    _trash = New BaseNode
                End If
                Return _trash
            End Get
        End Property

        ''' <summary>
        ''' Exposes the root's child collection, which is the top level shown in the view, not the
        ''' root itself.
        ''' </summary>
        Public ReadOnly Property Nodes() As Collections.ObjectModel.Collection(Of BaseNode)
            Get
                Return _root.Nodes
            End Get
        End Property

        ''' <summary>
        ''' Factory attach to the TreeModel
        ''' </summary>
        Public ReadOnly Property Factory() As BaseNodeFactory
            Get
                ' Created on first use; in this class proGetChildrenGenericNode is the caller that
                ' needs it, to build nodes from reader rows.
                If _factory Is Nothing Then
                    _factory = New BaseNodeFactory
                End If
                Return _factory
            End Get
        End Property
        Dim _factory As BaseNodeFactory = Nothing

        ''' <summary>
        ''' The root gets its Model set to this instance, like every node the loaders insert, so
        ''' searches and GetPath always have a non-null _root to compare against.
        ''' </summary>
        Public Sub New()
            Me._root = New BaseNode

            Me._root.Model = Me
        End Sub

        ''' <summary>
        ''' Builds the path from the first level below the root down to node, so node must be _root
        ''' or reachable from it through Parent links. Example: for root &gt; A &gt; B, B and then A
        ''' are pushed, and Stack.ToArray returns them in pop order, giving {A, B}.
        ''' </summary>
        Public Function GetPath(node As BaseNode) As TreePath
            ' The root maps to the shared empty path, which GetChildren recognises by reference.
            If node Is _root Then
                Return TreePath.Empty
            Else
                Dim stack As New Stack(Of Object)
                While node IsNot _root
                    stack.Push(node)
                    node = node.Parent
                End While
                Return New TreePath(stack.ToArray)
            End If
        End Function

        ''' <summary>
        ''' An empty path means the root; otherwise the path is walked level by level starting from
        ''' the root's children.
        ''' </summary>
        Public Function FindNode(path As TreePath) As BaseNode
            If path.IsEmpty Then
                Return _root
            Else
                Return FindNode(_root, path, 0)
            End If
        End Function

        ''' <summary>
        ''' Matches path.FullPath(level) by reference among root's children and descends one level
        ''' per match. It returns Nothing as soon as a level has no matching child, so a path whose
        ''' element is no longer among its parent's children does not resolve.
        ''' </summary>
        Private Function FindNode(root As BaseNode, path As TreePath, level As Integer) As BaseNode

            For Each child As BaseNode In root.Nodes          'Modifica 09/01/2010
                If child Is CType(path.FullPath(level), BaseNode) Then
                    ' The last element of the path is the target; the earlier ones are only
                    ' intermediate parents.
                    If level = path.FullPath.Length - 1 Then
                        Return child
                    Else
                        Return FindNode(child, path, level + 1)
                    End If
                End If
            Next

            Return Nothing
        End Function

        ''' <summary>
        ''' Searches the whole tree below the root, depth-first, and returns the first node whose
        ''' GUID matches.
        ''' </summary>
        Public Function FindNodeByGUID(gGUID As Guid) As BaseNode
            Return FindNodeByGUID(Me._root, gGUID, True)
        End Function

        ''' <summary>
        ''' With boSubSearch False, only the root's direct children are compared.
        ''' </summary>
        Public Function FindNodeByGUID(gGUID As Guid, boSubSearch As Boolean) As BaseNode
            Return FindNodeByGUID(Me._root, gGUID, boSubSearch)
        End Function

        ''' <summary>
        ''' Preorder depth-first search: each child is compared before its subtree is searched.
        ''' Recursive calls pass True, so boSubSearch restricts only the first level. The result is
        ''' Nothing when no node matches, including when root has no children.
        ''' </summary>
        Private Function FindNodeByGUID(root As BaseNode, _
                                       gGUID As Guid, _
                                       boSubSearch As Boolean) As BaseNode

            For Each child As BaseNode In root.Nodes
                If child.GUID = gGUID Then
                    Return child
                ElseIf boSubSearch AndAlso child.Nodes IsNot Nothing AndAlso child.Nodes.Count > 0 Then
                    Dim tmp As BaseNode = FindNodeByGUID(child, gGUID, True)
                    If tmp IsNot Nothing Then Return tmp
                End If
            Next

            Return Nothing
        End Function

        ''' <summary>
        ''' Reloads the top level from a reader obtained through DataLoading with no node attached,
        ''' merging the rows into nParent's existing children by GUID. It returns Nothing when there
        ''' is no subscriber, the load is cancelled or the reader is closed, and in that case
        ''' existing children are left untouched.
        ''' </summary>
        Protected Overridable Function proGetChildrenAzienda(ByRef nParent As BaseNode) As IEnumerable
            Dim rdr As System.Data.Common.DbDataReader = OnDataLoading(Nothing)
            If rdr IsNot Nothing AndAlso (Not rdr.IsClosed) Then
                ' i is the row position and serves as the insert index, so new nodes appear in
                ' reader order. iTotNodes starts as the number of children already present and
                ' drops by one for each of them matched by a row.
                Dim i As Integer = 0
                Dim iTotNodes As Integer = nParent.Nodes.Count
                ' One timestamp covers the whole pass: every node touched below gets exactly this
                ' value, so proCleanNode can treat any older stamp as a node this reader did not
                ' return.
                Dim dtNow As Date = Now
                While rdr.Read()
                    ' A null GUID column becomes Guid.Empty and a null dtModifica becomes
                    ' Date.MinValue, so the DirectCasts always receive a typed value.
                    Dim gGUID As Guid = DirectCast(BaseApp.NotNull(Of Object)(rdr("GUID"), Guid.Empty), Guid)
                    Dim dtModifica As Date = DirectCast(BaseApp.NotNull(Of Object)(rdr("dtModifica"), Date.MinValue), Date)
                    ' Only direct children of nParent are matched, so a node with the same GUID
                    ' deeper in the tree is not reused here.
                    Dim n As BaseNode = FindNodeByGUID(nParent, gGUID, False)
                    If n Is Nothing Then
                        n = New NodeAzienda(rdr)
                        n.Model = Me
                        n.UltimoAggiornamento = dtNow
                        ' Example: with existing children {A} and rows A then B, A matches at i =
                        ' 0 and B is new, so it is inserted at index 1, right after A.
                        nParent.InsertChild(i, n)
                    Else
                        ' Sync runs only when the row's modification time differs from the node's,
                        ' so an unchanged row costs only the timestamp update.
                        If n.UltimaModifica <> dtModifica Then
                            n.Sync(rdr)
                        End If

                        n.UltimoAggiornamento = dtNow
                        ' Example: 5 children before the pass with 4 of them returned by the
                        ' reader leaves iTotNodes = 1, so proCleanNode looks for the missing one.
                        ' If all 5 return, the count is 0 and pruning is skipped.
                        iTotNodes -= 1
                    End If
                    i += 1
                End While
                ' The reader supplied by the DataLoading handler is closed here once every row has
                ' been read.
                rdr.Close() : rdr = Nothing

                ' Pruning must run after the loop, because only then do all surviving nodes carry
                ' dtNow.
                proCleanNode(nParent, dtNow, iTotNodes)

                Return nParent.Nodes
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Performs the same merge as proGetChildrenAzienda, with two differences. The DataLoading
        ''' arguments carry nParent so handlers can query that node's children, and new nodes are
        ''' built by Factory from the parent's GroupName instead of as NodeAzienda.
        ''' </summary>
        Protected Overridable Function proGetChildrenGenericNode(ByRef nParent As BaseNode) As IEnumerable
            Dim rdr As System.Data.Common.DbDataReader = OnDataLoading(nParent)
            If rdr IsNot Nothing AndAlso (Not rdr.IsClosed) Then
                Dim i As Integer = 0
                Dim dtNow As Date = Now
                Dim iTotNodes As Integer = nParent.Nodes.Count

                While rdr.Read()
                    Dim gGUID As Guid = DirectCast(BaseApp.NotNull(Of Object)(rdr("GUID"), Guid.Empty), Guid)
                    Dim dtModifica As Date = DirectCast(BaseApp.NotNull(Of Object)(rdr("dtModifica"), Date.MinValue), Date)
                    Dim n As BaseNode = FindNodeByGUID(nParent, gGUID, False)
                    If n Is Nothing Then
                        ' The factory receives an empty first argument, the parent's group name
                        ' and the reader positioned on the current row.
                        n = Factory.Create(String.Empty, nParent.GroupName, rdr)
                        n.Model = Me
                        n.UltimoAggiornamento = dtNow
                        nParent.InsertChild(i, n)
                    Else
                        If n.UltimaModifica <> dtModifica Then
                            n.Sync(rdr)
                        End If
                        n.UltimoAggiornamento = dtNow
                        iTotNodes -= 1
                    End If
                    i += 1
                End While
                rdr.Close() : rdr = Nothing

                proCleanNode(nParent, dtNow, iTotNodes)

                Return nParent.Nodes
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Children of a machine are not read through DataLoading. The returned list holds the
        ''' top-level children of the machine's FascicoloTecnico, followed by its ListaComponenti
        ''' node when that is set.
        ''' </summary>
        Protected Overridable Function proGetChildrenMacchina(ByRef nMacchina As NodeMacchina) As IEnumerable
            If nMacchina IsNot Nothing Then
                'ritorno il vecchio treetable di presentazione dei dati
                '   o
                'il nuovo treetree
                Dim l As New List(Of Object)(2)

                ' A failure while reading the FascicoloTecnico children is logged and swallowed,
                ' so the machine still shows its component list.
                Try
                    Dim t As BaseOrderedTreeModel = nMacchina.FascicoloTecnico
                    l.AddRange(CType(nMacchina.FascicoloTecnico.GetChildren(TreePath.Empty), IEnumerable(Of Object)))
                Catch ex As Exception
                    BaseApp.Current.GlobalLogger.Append(ex)
                End Try

                If nMacchina.ListaComponenti IsNot Nothing Then
                    l.Add(nMacchina.ListaComponenti)
                End If

                Return l
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Delegates to the ordered model that owns nFT and asks it for the children at nFT's path
        ''' in that model. Any exception, including a Model that is not a BaseOrderedTreeModel, is
        ''' logged and yields Nothing.
        ''' </summary>
        Protected Overridable Function proGetChildrenFT(ByRef nFT As NodeOrderedFT) As IEnumerable
            If nFT IsNot Nothing Then
                Try
                    Dim t As BaseOrderedTreeModel = CType(nFT.Model, BaseOrderedTreeModel)
                    Return t.GetChildren(t.GetPath(nFT, False))
                Catch ex As Exception
                    BaseApp.Current.GlobalLogger.Append(ex)
                    Return Nothing
                End Try
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Hands to Trash every unlocked child of nParent whose UltimoAggiornamento is earlier than
        ''' the pass timestamp, and returns how many were handed over. iTotPreviousNodes is the
        ''' count of pre-existing children the reader did not return; at 0 or below, nothing is
        ''' scanned and the result is 0.
        ''' </summary>
        Protected Overridable Function proCleanNode(ByVal nParent As BaseNode, _
                                                    ByVal dtUltimoAggiornamento As Date, _
                                                    ByVal iTotPreviousNodes As Integer) As Integer
            If iTotPreviousNodes > 0 Then
                ' The list is sized for the expected number of stale children.
                Dim NodesToRemove As New List(Of BaseNode)(iTotPreviousNodes)

                For Each nChild As BaseNode In nParent.Nodes
                    ' Locked nodes, such as NodeComponenti, stay in place whatever their
                    ' timestamp.
                    If nChild.Locked Then Continue For

                    ' Nodes inserted or matched in this pass carry exactly dtUltimoAggiornamento,
                    ' so only the ones the reader skipped compare as older.
                    If nChild.UltimoAggiornamento < dtUltimoAggiornamento Then
                        NodesToRemove.Add(nChild)
                    End If
                Next

                Dim iTot As Integer = 0
                ' Candidates are collected first and moved in a second loop, so nParent.Nodes is
                ' not altered while it is being enumerated.
                For Each nToRemove As BaseNode In NodesToRemove
                    Trash.AddChild(nToRemove)
                    iTot += 1
                Next

                Return iTot
            Else
                Return 0
            End If
        End Function

        ''' <summary>
        ''' Resolves the path and picks a loader: the root goes to proGetChildrenAzienda,
        ''' NodeMacchina and NodeOrderedFT go to their delegating loaders, and anything else goes to
        ''' proGetChildrenGenericNode. An unresolved path returns Nothing.
        ''' </summary>
        Public Function GetChildren(tPath As Aga.Controls.Tree.TreePath) As System.Collections.IEnumerable Implements Aga.Controls.Tree.ITreeModel.GetChildren
            Dim n As BaseNode = FindNode(tPath)
            If n IsNot Nothing Then
                ' Only the shared TreePath.Empty instance takes this branch. Another empty path
                ' still resolves to the root in FindNode, but it is then routed by the node type
                ' checks below.
                If tPath Is Aga.Controls.Tree.TreePath.Empty Then
                    Return proGetChildrenAzienda(n)
                ElseIf TypeOf n Is NodeMacchina Then
                    'ritorno il vecchio treetable di presentazione dei dati
                    '   o
                    'il nuovo treetree
                    Return Me.proGetChildrenMacchina(CType(n, NodeMacchina))
                ElseIf TypeOf n Is NodeOrderedFT Then
                    Return Me.proGetChildrenFT(CType(n, NodeOrderedFT))
                Else
                    Return proGetChildrenGenericNode(n)
                End If
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Unlike GetChildren, an unresolved path is treated as an error here and raises
        ''' ArgumentException.
        ''' </summary>
        Public Function IsLeaf(treePath As Aga.Controls.Tree.TreePath) As Boolean Implements Aga.Controls.Tree.ITreeModel.IsLeaf
            Dim node As BaseNode = FindNode(treePath)
            If node IsNot Nothing Then
                Return node.IsLeaf
            Else
                Throw New ArgumentException("treePath")
            End If
        End Function

#End Region

#End Region

        ''' <summary>
        ''' DataLoading is how the model gets its rows: a handler either fills DataReader on the
        ''' arguments or sets Cancel. Handlers are kept in Events under the key "DataLoading" and
        ''' combined into one multicast delegate.
        ''' </summary>
        Public Custom Event DataLoading As EventHandler(Of BaseTreeModelDataLoadingEventArgs)
            AddHandler(value As EventHandler(Of BaseTreeModelDataLoadingEventArgs))
                ' The first subscriber goes through EventHandlerList.AddHandler; later ones are
                ' combined with the stored delegate and written back under the same key.
                Dim handler As EventHandler(Of BaseTreeModelDataLoadingEventArgs) = CType(Events.Item("DataLoading"), EventHandler(Of BaseTreeModelDataLoadingEventArgs))
                If handler Is Nothing Then
                    Events.AddHandler("DataLoading", value)
                Else
                    Events.Item("DataLoading") = CType(System.Delegate.Combine(handler, value), EventHandler(Of BaseTreeModelDataLoadingEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of BaseTreeModelDataLoadingEventArgs))
                ' When nothing is stored, this passes through to EventHandlerList.RemoveHandler.
                ' Otherwise the value is removed from the stored delegate, which leaves Nothing
                ' under the key once the last handler is gone.
                Dim handler As EventHandler(Of BaseTreeModelDataLoadingEventArgs) = CType(Events.Item("DataLoading"), EventHandler(Of BaseTreeModelDataLoadingEventArgs))
                If handler Is Nothing Then
                    Events.RemoveHandler("DataLoading", value)
                Else
                    Events.Item("DataLoading") = CType(System.Delegate.Remove(handler, value), EventHandler(Of BaseTreeModelDataLoadingEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As BaseTreeModelDataLoadingEventArgs)
                Dim handler As EventHandler(Of BaseTreeModelDataLoadingEventArgs) = CType(Events.Item("DataLoading"), EventHandler(Of BaseTreeModelDataLoadingEventArgs))
                If handler IsNot Nothing Then
                    handler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Raises DataLoading for nNode, or with no node when nNode is Nothing (the top-level
        ''' load), and returns the reader a handler supplied. It returns Nothing if nobody
        ''' subscribed, a handler cancelled, or no reader was set. The loaders in this class close
        ''' the returned reader after reading it.
        ''' </summary>
        Friend Function OnDataLoading(nNode As BaseNode) As System.Data.Common.DbDataReader
            If Events.Item("DataLoading") IsNot Nothing Then
                Dim args As BaseTreeModelDataLoadingEventArgs = Nothing

                If nNode Is Nothing Then
                    args = New BaseTreeModelDataLoadingEventArgs
                Else
                    args = New BaseTreeModelDataLoadingEventArgs(nNode)
                End If

                RaiseEvent DataLoading(Me, args)
                ' When several handlers are attached, they all see the same arguments, so the last
                ' one to set DataReader or Cancel decides the outcome.
                If args.Cancel Then
                    Return Nothing
                End If
                Return args.DataReader
            Else
                Return Nothing
            End If
        End Function

#Region " TreeModel Events "

        ''' <summary>
        ''' The four ITreeModel events follow the same storage pattern as DataLoading, each keyed in
        ''' Events by its own name.
        ''' </summary>
        Public Custom Event NodesChanged As EventHandler(Of TreeModelEventArgs) Implements Aga.Controls.Tree.ITreeModel.NodesChanged
            AddHandler(value As EventHandler(Of TreeModelEventArgs))
                Dim handler As EventHandler(Of TreeModelEventArgs) = CType(Events.Item("NodesChanged"), EventHandler(Of TreeModelEventArgs))
                If handler Is Nothing Then
                    Events.AddHandler("NodesChanged", value)
                Else
                    Events.Item("NodesChanged") = CType(System.Delegate.Combine(handler, value), EventHandler(Of TreeModelEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of TreeModelEventArgs))
                Dim handler As EventHandler(Of TreeModelEventArgs) = CType(Events.Item("NodesChanged"), EventHandler(Of TreeModelEventArgs))
                If handler Is Nothing Then
                    Events.RemoveHandler("NodesChanged", value)
                Else
                    Events.Item("NodesChanged") = CType(System.Delegate.Remove(handler, value), EventHandler(Of TreeModelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As TreeModelEventArgs)
                Dim handler As EventHandler(Of TreeModelEventArgs) = CType(Events.Item("NodesChanged"), EventHandler(Of TreeModelEventArgs))
                If handler IsNot Nothing Then
                    handler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        Public Custom Event NodesInserted As EventHandler(Of TreeModelEventArgs) Implements Aga.Controls.Tree.ITreeModel.NodesInserted
            AddHandler(value As EventHandler(Of TreeModelEventArgs))
                Dim handler As EventHandler(Of TreeModelEventArgs) = CType(Events.Item("NodesInserted"), EventHandler(Of TreeModelEventArgs))
                If handler Is Nothing Then
                    Events.AddHandler("NodesInserted", value)
                Else
                    Events.Item("NodesInserted") = CType(System.Delegate.Combine(handler, value), EventHandler(Of TreeModelEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of TreeModelEventArgs))
                Dim handler As EventHandler(Of TreeModelEventArgs) = CType(Events.Item("NodesInserted"), EventHandler(Of TreeModelEventArgs))
                If handler Is Nothing Then
                    Events.RemoveHandler("NodesInserted", value)
                Else
                    Events.Item("NodesInserted") = CType(System.Delegate.Remove(handler, value), EventHandler(Of TreeModelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As TreeModelEventArgs)
                Dim handler As EventHandler(Of TreeModelEventArgs) = CType(Events.Item("NodesInserted"), EventHandler(Of TreeModelEventArgs))
                If handler IsNot Nothing Then
                    handler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        Public Custom Event NodesRemoved As EventHandler(Of TreeModelEventArgs) Implements Aga.Controls.Tree.ITreeModel.NodesRemoved
            AddHandler(value As EventHandler(Of TreeModelEventArgs))
                Dim handler As EventHandler(Of TreeModelEventArgs) = CType(Events.Item("NodesRemoved"), EventHandler(Of TreeModelEventArgs))
                If handler Is Nothing Then
                    Events.AddHandler("NodesRemoved", value)
                Else
                    Events.Item("NodesRemoved") = CType(System.Delegate.Combine(handler, value), EventHandler(Of TreeModelEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of TreeModelEventArgs))
                Dim handler As EventHandler(Of TreeModelEventArgs) = CType(Events.Item("NodesRemoved"), EventHandler(Of TreeModelEventArgs))
                If handler Is Nothing Then
                    Events.RemoveHandler("NodesRemoved", value)
                Else
                    Events.Item("NodesRemoved") = CType(System.Delegate.Remove(handler, value), EventHandler(Of TreeModelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As TreeModelEventArgs)
                Dim handler As EventHandler(Of TreeModelEventArgs) = CType(Events.Item("NodesRemoved"), EventHandler(Of TreeModelEventArgs))
                If handler IsNot Nothing Then
                    handler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        Public Custom Event StructureChanged As EventHandler(Of TreePathEventArgs) Implements Aga.Controls.Tree.ITreeModel.StructureChanged
            AddHandler(value As EventHandler(Of TreePathEventArgs))
                Dim handler As EventHandler(Of TreePathEventArgs) = CType(Events.Item("StructureChanged"), EventHandler(Of TreePathEventArgs))
                If handler Is Nothing Then
                    Events.AddHandler("StructureChanged", value)
                Else
                    Events.Item("StructureChanged") = CType(System.Delegate.Combine(handler, value), EventHandler(Of TreePathEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of TreePathEventArgs))
                Dim handler As EventHandler(Of TreePathEventArgs) = CType(Events.Item("StructureChanged"), EventHandler(Of TreePathEventArgs))
                If handler Is Nothing Then
                    Events.RemoveHandler("StructureChanged", value)
                Else
                    Events.Item("StructureChanged") = CType(System.Delegate.Remove(handler, value), EventHandler(Of TreePathEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As TreePathEventArgs)
                Dim handler As EventHandler(Of TreePathEventArgs) = CType(Events.Item("StructureChanged"), EventHandler(Of TreePathEventArgs))
                If handler IsNot Nothing Then
                    handler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Friend entry point through which nodes report changed items; nothing is raised when the
        ''' view has not subscribed.
        ''' </summary>
        Friend Sub OnNodesChanged(args As TreeModelEventArgs)
            If Events.Item("NodesChanged") IsNot Nothing Then
                RaiseEvent NodesChanged(Me, args)
            End If
        End Sub

        ''' <summary>
        ''' Public, unlike the other On* helpers, so callers outside this assembly can also raise
        ''' StructureChanged.
        ''' </summary>
        Public Sub OnStructureChanged(args As TreePathEventArgs)
            If Events.Item("StructureChanged") IsNot Nothing Then
                RaiseEvent StructureChanged(Me, args)
            End If
        End Sub

        ''' <summary>
        ''' Reports one node inserted at index under parent, and computes the path only when someone
        ''' is listening. Example: inserting C at index 2 under root &gt; A raises NodesInserted
        ''' with path {A}, indices {2} and items {C}.
        ''' </summary>
        Friend Sub OnNodeInserted(parent As BaseNode, index As Integer, node As BaseNode)
            If CType(Events.Item("NodesInserted"), EventHandler(Of TreeModelEventArgs)) IsNot Nothing Then
                Dim path As TreePath = GetPath(parent)
                Dim args As New TreeModelEventArgs(path, New Integer() {index}, New Object() {node})
                RaiseEvent NodesInserted(Me, args)
            End If
        End Sub

        ''' <summary>
        ''' Has the same shape as OnNodeInserted; parent must still be reachable from the root for
        ''' GetPath to build its path.
        ''' </summary>
        Friend Sub OnNodeRemoved(parent As BaseNode, index As Integer, node As BaseNode)
            If Events.Item("NodesRemoved") IsNot Nothing Then
                Dim path As TreePath = GetPath(parent)
                Dim args As New TreeModelEventArgs(path, New Integer() {index}, New Object() {node})
                RaiseEvent NodesRemoved(Me, args)
            End If
        End Sub

#End Region

        ''' <summary>
        ''' Shared store for every handler of the five events above. As a field initializer, it is
        ''' ready before the constructor body runs, even though it is declared last.
        ''' </summary>
        Public ReadOnly Events As New System.ComponentModel.EventHandlerList()

    End Class

End Namespace
