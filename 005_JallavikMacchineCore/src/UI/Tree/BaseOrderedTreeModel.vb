' Feeds a tree view from data readers: when the view asks for a node's children through
' GetChildren, the model raises DataLoading so a handler can supply a DbDataReader, then merges
' the rows into that node's existing children by GUID. A row with no matching child becomes a new
' node built by Factory and inserted at the row's position. A matched child is resynced when its
' modification date differs. Children not seen in the read are moved under the Trash node unless
' they are locked. NodesInserted, NodesRemoved, NodesChanged and StructureChanged report changes
' through an EventHandlerList that may be shared with the model already attached to the root, and
' paths are arrays of node references matched by identity from Root downward.
Imports System.Data.Common
Imports System.ComponentModel
Imports Jallavik.Framework.App

Namespace UI.Tree
'-------------------------------------------------
'Probabilmente potrebbe essere la classe mandatory
'per la gestione dell'albero e tutti i tree inerenti.
'Con parent column obbligatoria....anche mancando fk....
'Ma cosi....devo pure trovare il join sulle fk
'Ad esempio per sapere per sexo i parent sono uguali.
'E allora devo interrogare la stessa table.
'Comunque parte così...standard...poi creo i derivati
'-------------------------------------------------
Public Class BaseOrderedTreeModel : Implements Aga.Controls.Tree.ITreeModel

#Region " Members "
    ''' <summary>
    ''' Top of the subtree this model serves: FindNode and GetChildren resolve paths starting from
    ''' its children, yet it may itself hang under a parent in a larger tree, which GetPath with
    ''' bofull and FindNodeByGUID both take into account.
    ''' </summary>
    Private _root As BaseNode = Nothing
    ''' <summary>
    ''' Created on first use by Trash; proCleanNode moves stale children here.
    ''' </summary>
    Private _trash As BaseNode = Nothing
    Private _tablename As String = String.Empty
    Private _parentcolumn As String = String.Empty

    ''' <summary>
    ''' Created on first use by Factory; proGetChildrenFT asks it to build a node from the current
    ''' reader row.
    ''' </summary>
    Private _factory As BaseNodeFactory = Nothing

    'Read Only'
    Public ReadOnly Events As EventHandlerList = Nothing

#End Region

#Region " Properties "
    Public ReadOnly Property Root() As BaseNode
        Get
            Return _root
        End Get
    End Property

    ''' <summary>
    ''' A node kept apart from Root's subtree, so FindNode starting at Root does not reach children
    ''' moved here. Derived classes can override it to send removed children elsewhere.
    ''' </summary>
    Protected Overridable ReadOnly Property Trash() As BaseNode
        Get
            If (_trash Is Nothing) Then _trash = New BaseNode
            Return _trash
        End Get
    End Property

    ''' <summary>
    ''' Root's direct children, the same collection GetChildren fills for an empty path.
    ''' </summary>
    Public ReadOnly Property Nodes() As ObjectModel.Collection(Of BaseNode)
        Get
            Return _root.Nodes
        End Get
    End Property

    Public ReadOnly Property TableName() As String
        Get
            Return _tablename
        End Get
    End Property

    Public Property ParentColumn() As String
        Get
            Return _parentcolumn
        End Get
        Set(ByVal value As String)
            _parentcolumn = value
        End Set
    End Property

    ''' <summary>
    ''' Lazily creates a BaseNodeFactory when none has been set.
    ''' </summary>
    Public ReadOnly Property Factory() As BaseNodeFactory
        Get
            If (_factory Is Nothing) Then _factory = New BaseNodeFactory
            Return _factory
        End Get
    End Property

#End Region

#Region " Events "
#Region " Events Base "
    ''' <summary>
    ''' Handlers are stored in Events under the key "DataLoading" rather than in a field, so a model
    ''' that shares this list with another fires the same handlers. The other events below follow
    ''' the same pattern with their own keys.
    ''' </summary>
    Public Custom Event DataLoading As EventHandler(Of BaseTreeModelDataLoadingEventArgs)
        AddHandler(ByVal value As EventHandler(Of BaseTreeModelDataLoadingEventArgs))
            Dim handlers As EventHandler(Of BaseTreeModelDataLoadingEventArgs) = CType(Events("DataLoading"), EventHandler(Of BaseTreeModelDataLoadingEventArgs))
            ' The first handler is registered through EventHandlerList.AddHandler; later ones are
            ' combined into the delegate already stored under the key.
            If handlers Is Nothing Then
                Events.AddHandler("DataLoading", value)
            Else
                Events("DataLoading") = CType([Delegate].Combine(handlers, value), EventHandler(Of BaseTreeModelDataLoadingEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of BaseTreeModelDataLoadingEventArgs))
            Dim handlers As EventHandler(Of BaseTreeModelDataLoadingEventArgs) = CType(Events("DataLoading"), EventHandler(Of BaseTreeModelDataLoadingEventArgs))
            ' When nothing is stored yet, EventHandlerList.RemoveHandler on the missing key leaves
            ' the list unchanged.
            If handlers Is Nothing Then
                Events.RemoveHandler("DataLoading", value)
            Else
                Events("DataLoading") = CType([Delegate].Remove(handlers, value), EventHandler(Of BaseTreeModelDataLoadingEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As BaseTreeModelDataLoadingEventArgs)
            Dim handlers As EventHandler(Of BaseTreeModelDataLoadingEventArgs) = CType(Events("DataLoading"), EventHandler(Of BaseTreeModelDataLoadingEventArgs))
            If Not handlers Is Nothing Then
                handlers.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Asks DataLoading handlers for the reader that will supply nNode's children. It returns
    ''' Nothing when no handler is attached, when a handler sets Cancel, or when no handler set
    ''' DataReader, and proGetChildrenFT then leaves the children untouched.
    ''' </summary>
    Friend Function OnDataLoading(ByVal nNode As BaseNode) As DbDataReader
        If Not (Events("DataLoading") Is Nothing) Then
            Dim _args As BaseTreeModelDataLoadingEventArgs = Nothing
            ' A Nothing node gets argument args built by the parameterless constructor instead of
            ' carrying a node.
            If (nNode Is Nothing) Then _args = New BaseTreeModelDataLoadingEventArgs Else _args = New BaseTreeModelDataLoadingEventArgs(nNode)
            RaiseEvent DataLoading(Me, _args)
            If _args.Cancel Then Return Nothing Else Return _args.DataReader
        End If
        Return Nothing
    End Function

    Public Custom Event NodesChanged As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs) Implements Aga.Controls.Tree.ITreeModel.NodesChanged
        AddHandler(ByVal value As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            Dim handlers As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs) = CType(Events("NodesChanged"), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            If handlers Is Nothing Then
                Events.AddHandler("NodesChanged", value)
            Else
                Events("NodesChanged") = CType([Delegate].Combine(handlers, value), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            Dim handlers As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs) = CType(Events("NodesChanged"), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            If handlers Is Nothing Then
                Events.RemoveHandler("NodesChanged", value)
            Else
                Events("NodesChanged") = CType([Delegate].Remove(handlers, value), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As Aga.Controls.Tree.TreeModelEventArgs)
            Dim handlers As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs) = CType(Events("NodesChanged"), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            If Not handlers Is Nothing Then
                handlers.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
    ''' <summary>
    ''' Passes args through unchanged, and raises nothing when no handler is stored.
    ''' </summary>
    Friend Sub OnNodesChanged(ByVal args As Aga.Controls.Tree.TreeModelEventArgs)
        If Not Events("NodesChanged") Is Nothing Then RaiseEvent NodesChanged(Me, args)
    End Sub

    Public Custom Event StructureChanged As EventHandler(Of Aga.Controls.Tree.TreePathEventArgs) Implements Aga.Controls.Tree.ITreeModel.StructureChanged
        AddHandler(ByVal value As EventHandler(Of Aga.Controls.Tree.TreePathEventArgs))
            Dim handlers As EventHandler(Of Aga.Controls.Tree.TreePathEventArgs) = CType(Events("StructureChanged"), EventHandler(Of Aga.Controls.Tree.TreePathEventArgs))
            If handlers Is Nothing Then
                Events.AddHandler("StructureChanged", value)
            Else
                Events("StructureChanged") = CType([Delegate].Combine(handlers, value), EventHandler(Of Aga.Controls.Tree.TreePathEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of Aga.Controls.Tree.TreePathEventArgs))
            Dim handlers As EventHandler(Of Aga.Controls.Tree.TreePathEventArgs) = CType(Events("StructureChanged"), EventHandler(Of Aga.Controls.Tree.TreePathEventArgs))
            If handlers Is Nothing Then
                Events.RemoveHandler("StructureChanged", value)
            Else
                Events("StructureChanged") = CType([Delegate].Remove(handlers, value), EventHandler(Of Aga.Controls.Tree.TreePathEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As Aga.Controls.Tree.TreePathEventArgs)
            Dim handlers As EventHandler(Of Aga.Controls.Tree.TreePathEventArgs) = CType(Events("StructureChanged"), EventHandler(Of Aga.Controls.Tree.TreePathEventArgs))
            If Not handlers Is Nothing Then
                handlers.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
    ''' <summary>
    ''' Public, unlike the other raisers, so callers outside the assembly can report a structural
    ''' change for a path they build themselves.
    ''' </summary>
    Public Sub OnStructureChanged(ByVal args As Aga.Controls.Tree.TreePathEventArgs)
        If Not Events("StructureChanged") Is Nothing Then RaiseEvent StructureChanged(Me, args)
    End Sub

    Public Custom Event NodesInserted As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs) Implements Aga.Controls.Tree.ITreeModel.NodesInserted
        AddHandler(ByVal value As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            Dim handlers As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs) = CType(Events("NodesInserted"), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            If handlers Is Nothing Then
                Events.AddHandler("NodesInserted", value)
            Else
                Events("NodesInserted") = CType([Delegate].Combine(handlers, value), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            Dim handlers As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs) = CType(Events("NodesInserted"), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            If handlers Is Nothing Then
                Events.RemoveHandler("NodesInserted", value)
            Else
                Events("NodesInserted") = CType([Delegate].Remove(handlers, value), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As Aga.Controls.Tree.TreeModelEventArgs)
            Dim handlers As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs) = CType(Events("NodesInserted"), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            If Not handlers Is Nothing Then
                handlers.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
    ''' <summary>
    ''' Reports one child: the path is the parent's full path from the parentless top of the whole
    ''' tree, not from Root, with a single index and a single node.
    ''' </summary>
    Friend Sub OnNodeInserted(ByVal parent As BaseNode, ByVal index As Integer, ByVal node As BaseNode)
        If Not CType(Events("NodesInserted"), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs)) Is Nothing Then RaiseEvent NodesInserted(Me, New Aga.Controls.Tree.TreeModelEventArgs(GetPath(parent, True), New Integer() {index}, New Object() {node}))
    End Sub

    Public Custom Event NodesRemoved As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs) Implements Aga.Controls.Tree.ITreeModel.NodesRemoved
        AddHandler(ByVal value As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            Dim handlers As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs) = CType(Events("NodesRemoved"), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            If handlers Is Nothing Then
                Events.AddHandler("NodesRemoved", value)
            Else
                Events("NodesRemoved") = CType([Delegate].Combine(handlers, value), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            Dim handlers As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs) = CType(Events("NodesRemoved"), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            If handlers Is Nothing Then
                Events.RemoveHandler("NodesRemoved", value)
            Else
                Events("NodesRemoved") = CType([Delegate].Remove(handlers, value), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As Aga.Controls.Tree.TreeModelEventArgs)
            Dim handlers As EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs) = CType(Events("NodesRemoved"), EventHandler(Of Aga.Controls.Tree.TreeModelEventArgs))
            If Not handlers Is Nothing Then
                handlers.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
    ''' <summary>
    ''' Counterpart of OnNodeInserted for one removed child, with its former index and the parent's
    ''' full path.
    ''' </summary>
    Friend Sub OnNodeRemoved(ByVal parent As BaseNode, ByVal index As Integer, ByVal node As BaseNode)
        If Not (Events("NodesRemoved") Is Nothing) Then
            RaiseEvent NodesRemoved(Me, New Aga.Controls.Tree.TreeModelEventArgs(GetPath(parent, True), New Integer() {index}, New Object() {node}))
        End If
    End Sub

#End Region

#End Region

#Region " Shared "
    ''' <summary>
    ''' With bofull the path runs down from the first node below the parentless top; without it, it
    ''' runs down from the first node below Root. Trace for top T, child P and grandchild N with
    ''' bofull: N is pushed, then P, and the loop stops because T has no parent. The result is [P,
    ''' N], while T itself never appears.
    ''' </summary>
    Public Function GetPath(ByVal node As BaseNode, ByVal bofull As Boolean) As Aga.Controls.Tree.TreePath
        Dim stack As Stack(Of Object)
        Dim SideBox As BaseNode
        If (bofull) Then
            If (node.Parent Is Nothing) Then
                Return Aga.Controls.Tree.TreePath.Empty
            Else
                stack = New Stack(Of Object)
                SideBox = node.Parent
                ' SideBox holds the current node's parent. The loop stops once the current node is
                ' the top, so the top is never pushed.
                While (Not SideBox Is Nothing)
                    stack.Push(node)
                    node = node.Parent
                    SideBox = Nothing
                    If Not node Is Nothing Then SideBox = node.Parent
                End While
                ' Stack.ToArray yields the last pushed item first, which puts the array in
                ' top-down order.
                Return New Aga.Controls.Tree.TreePath(stack.ToArray)
            End If
        Else
            ' The relative form expects node to be Root or a node below it, since the walk ends
            ' only on reaching Root.
            If node Is _root Then
                Return Aga.Controls.Tree.TreePath.Empty
            Else
                stack = New Stack(Of Object)
                While (node IsNot _root)
                    stack.Push(node)
                    node = node.Parent
                End While
                Return New Aga.Controls.Tree.TreePath(stack.ToArray)
            End If
        End If
    End Function
    ''' <summary>
    ''' An empty path means Root itself. Otherwise each path element is looked up among the children
    ''' of the previous one, starting at Root.
    ''' </summary>
    Public Function FindNode(ByVal path As Aga.Controls.Tree.TreePath) As BaseNode
        If path.IsEmpty Then Return _root Else Return FindNode(_root, path, 0)
    End Function
    Private Function FindNode(ByVal rootNode As BaseNode, ByVal path As Aga.Controls.Tree.TreePath, ByVal level As Int32) As BaseNode
        For Each node As BaseNode In rootNode.Nodes
            ' Matching is by object reference, so a path built from other node instances with
            ' equal data finds nothing.
            If node Is CType(path.FullPath(level), BaseNode) Then
                ' Returns at the last path element; deeper levels recurse, and a miss at any level
                ' returns Nothing.
                If level = path.FullPath.Length - 1 Then Return node Else Return FindNode(node, path, level + 1)
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Searches Root's whole subtree first. On a miss, when Root has a parent, it finds the top of
    ''' the whole tree and searches all of it. Example: for top T, then A, then Root, the full path
    ''' of Root is [A, Root], its first node A has parent T, and the second search runs from T.
    ''' </summary>
    Public Function FindNodeByGUID(ByVal gGUID As Guid) As BaseNode
        Dim _node As BaseNode = FindNodeByGUID(_root, gGUID, True)
        If _node Is Nothing AndAlso _root.Parent IsNot Nothing Then
            Dim _parent As BaseNode = CType(GetPath(_root, True).FirstNode, BaseNode).Parent
            If _parent IsNot Nothing Then _node = FindNodeByGUID(_parent, gGUID, True)
        End If
        Return _node
    End Function
    ''' <summary>
    ''' Scans rootNode's children depth-first in collection order and returns the first GUID match,
    ''' so with duplicate GUIDs the earliest one wins. With boSubSearch False only direct children
    ''' are compared, while nested calls always search deeper.
    ''' </summary>
    Private Function FindNodeByGUID(ByVal rootNode As BaseNode, ByVal gGUID As Guid, ByVal boSubSearch As Boolean) As BaseNode
        For Each nFookingNode As BaseNode In rootNode.Nodes
            If nFookingNode.GUID = gGUID Then
                Return nFookingNode
            Else
                ' Only children that actually have children are descended into.
                If boSubSearch AndAlso (nFookingNode.Nodes IsNot Nothing AndAlso nFookingNode.Nodes.Count > 0) Then
                    Dim _findit As BaseNode = FindNodeByGUID(nFookingNode, gGUID, True)
                    If _findit IsNot Nothing Then Return _findit
                End If
            End If
        Next
        Return Nothing
    End Function
#End Region

#Region " Feedtree "
    ''' <summary>
    ''' Merges one reader pass into nParent's children. It returns Nothing when no open reader was
    ''' supplied, and then changes nothing.
    ''' </summary>
    Protected Overridable Function proGetChildrenFT(ByRef nParent As BaseNode) As System.Collections.IEnumerable
        Dim odr As DbDataReader = OnDataLoading(nParent)
        If Not odr Is Nothing AndAlso Not odr.IsClosed Then
            Dim iCounter As Int32 = 0
            ' One timestamp for the whole pass: every node created or matched here gets it, and
            ' proCleanNode treats older stamps as stale.
            Dim dtUpdate As DateTime = Now
            ' Starts at the number of existing children and is lowered once per matched row,
            ' leaving the count of old children the reader did not return.
            Dim OldChild As Int32 = nParent.Nodes.Count

            While odr.Read()
                Dim nGUID As Guid = CType(BaseApp.NotNull(CType(odr("GUID"), Object), CType(Guid.Empty, Object)), Guid)
                Dim nUltimaModifica As DateTime = CType(BaseApp.NotNull(CType(odr("dtModifica"), Object), CType(DateTime.MinValue, Object)), DateTime)
                ' Only nParent's direct children are searched, so a node with the same GUID
                ' elsewhere in the tree is not reused.
                Dim nChildNode As BaseNode = FindNodeByGUID(nParent, nGUID, False)
                If (nChildNode Is Nothing) Then
                    nChildNode = Me.Factory.Create(Me.TableName, Me.Root.GroupName, odr)
                    nChildNode.Model = Me
                    nChildNode.UltimoAggiornamento = dtUpdate
                    ' The insert index is the row's position, counting matched rows too. With
                    ' children [A, B] and rows A, C, B, C goes in at index 1, which gives [A, C,
                    ' B].
                    nParent.InsertChild(iCounter, nChildNode)
                Else
                    ' Matched nodes stay where they are. They are resynced only when dtModifica
                    ' changed, but are always restamped so proCleanNode keeps them.
                    If (nChildNode.UltimaModifica <> nUltimaModifica) Then nChildNode.Sync(odr)
                    nChildNode.UltimoAggiornamento = dtUpdate
                    OldChild -= 1
                End If
                iCounter += 1
            End While
            ' The reader is closed here after the last row, whoever created it.
            odr.Close()
            odr = Nothing
            ' Example: with 5 children before and a reader returning 4 rows of which 3 matched,
            ' OldChild is 2, so cleanup runs. When every old child was matched it is 0, and the
            ' cleanup is skipped.
            proCleanNode(nParent, dtUpdate, OldChild)
            ' The result is nParent's children, as changed above; the view lists them.
            Return nParent.Nodes
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Moves to Trash every unlocked child of nParent stamped before dtUltimoAggiornamento, and
    ''' returns how many were moved. A count of zero or less skips the scan entirely and returns 0.
    ''' </summary>
    Protected Overridable Function proCleanNode(ByVal nParent As BaseNode, ByVal dtUltimoAggiornamento As DateTime, ByVal iTotPreviousNodes As Int32) As Int32
        If (iTotPreviousNodes > 0) Then
            Dim _ListOfChild As New List(Of BaseNode)(iTotPreviousNodes)
            Dim _NodeRemoved As Int32
            For Each _node As BaseNode In nParent.Nodes
                ' Locked children are kept even when stale.
                If _node.Locked Then
                ElseIf _node.UltimoAggiornamento < dtUltimoAggiornamento Then
                    _ListOfChild.Add(_node)
                End If
            Next
            _NodeRemoved = 0
            ' Stale nodes are gathered first, so the loop over nParent.Nodes ends before any node
            ' is handed to Trash.
            For Each _OldChild As BaseNode In _ListOfChild
                Me.Trash.AddChild(_OldChild)
                _NodeRemoved += 1
            Next
            Return _NodeRemoved
        Else
            Return 0
        End If
    End Function
    ''' <summary>
    ''' Called by the view whenever it needs children. Each call raises DataLoading again and merges
    ''' the new rows. A path that does not resolve yields Nothing.
    ''' </summary>
    Public Function GetChildren(ByVal tPath As Aga.Controls.Tree.TreePath) As System.Collections.IEnumerable Implements Aga.Controls.Tree.ITreeModel.GetChildren
        Dim nParent As BaseNode = FindNode(tPath)
        If Not nParent Is Nothing Then
            If tPath Is Aga.Controls.Tree.TreePath.Empty Then
                Return proGetChildrenFT(nParent)
            Else
                Return proGetChildrenFT(nParent)
            End If
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Answers from the resolved node's own IsLeaf flag without loading data, and throws
    ''' ArgumentException for a path that does not resolve from Root.
    ''' </summary>
    Public Function IsLeaf(ByVal treePath As Aga.Controls.Tree.TreePath) As Boolean Implements Aga.Controls.Tree.ITreeModel.IsLeaf
        Dim nParent As BaseNode = Me.FindNode(treePath)
        If nParent IsNot Nothing Then Return nParent.IsLeaf
        Throw New ArgumentException("treePath")
    End Function
#End Region

#Region " New "
    ''' <summary>
    ''' When myRoot already belongs to a model, this model reuses that model's EventHandlerList.
    ''' Handlers added through either model then fire for events raised by both. That model must be
    ''' a BaseTreeModel or a BaseOrderedTreeModel, or the cast throws. Only a root with no model is
    ''' taken over by this one.
    ''' </summary>
    Public Sub New(ByVal sTabella As String, ByVal myRoot As BaseNode)
        MyBase.New()
        ' The constructor cannot work without a root, because _root.Model is read next.
        _root = myRoot
        _tablename = sTabella
        If (_root.Model Is Nothing) Then
            ' Events is a ReadOnly field, so the constructor is the only place it can be set.
            Me.Events = New EventHandlerList : _root.Model = Me
        ElseIf TypeOf _root.Model Is BaseOrderedTreeModel Then
            Me.Events = CType(_root.Model, BaseOrderedTreeModel).Events
        Else
            Me.Events = CType(_root.Model, BaseTreeModel).Events
        End If
    End Sub
    Public Sub New()
        ' Builds a model with an empty table name over a new BaseNode as root.
        Me.New(String.Empty, New BaseNode)
    End Sub
#End Region

End Class
End Namespace
