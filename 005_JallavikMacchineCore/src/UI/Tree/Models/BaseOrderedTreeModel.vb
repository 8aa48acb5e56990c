' Keeps an ordered tree of BaseNode items for an Aga.Controls.Tree view and fills each node's
' children on demand from data supplied by event handlers. When the view asks for children,
' GetChildren finds the node by path and calls ProcessChildren. ProcessChildren raises
' DataLoading, which supplies a DbDataReader, or DataSyncing, which supplies a DataRow array. Rows
' are matched to existing children by GUID: unmatched rows become new nodes built by Factory,
' matched nodes are synced, and children not touched in the pass are moved to Trash. The handlers
' live in an EventHandlerList that several models can share through their root node's model.
Imports System.ComponentModel
Imports System.Data.Common
Imports Aga.Controls.Tree
Imports Jallavik.Framework.App
Imports Jallavik.Macchine.Core.UI.Tree.Events
Imports Jallavik.Macchine.Core.UI.Tree.Nodes
Namespace UI.Tree.Models

''' <summary>
''' Handlers are stored under string keys in one EventHandlerList. A model built over a node owned
''' by another model can therefore raise the handlers registered on that other model.
''' </summary>
Public Class BaseOrderedTreeModel
    Implements ITreeModel, ITreeModelEventHelper
#Region "Proprieta'"
    Public ReadOnly Property Root() As BaseNode
        Get
            Return _root
        End Get
    End Property
    ''' <summary>
    ''' A detached BaseNode created on first use. proCleanNode parks stale children here rather than
    ''' discarding them.
    ''' </summary>
    Protected Overridable ReadOnly Property Trash() As BaseNode
        Get
            If _trash Is Nothing Then _trash = New BaseNode
            Return _trash
        End Get
    End Property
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
    ''' Created on first use. Every node built while loading or syncing comes from this factory.
    ''' </summary>
    Public ReadOnly Property Factory() As BaseNodeFactory
        Get
            If _factory Is Nothing Then _factory = New BaseNodeFactory()
            Return _factory
        End Get
    End Property
#End Region
#Region "Metodi di Ricerca"
    ''' <summary>
    ''' With bofull False this is the same as GetPath(node), which is relative to _root. With bofull
    ''' True the path runs from the topmost ancestor down to node and leaves out that ancestor.
    ''' Example: for Top &gt; B &gt; C, GetPath(C, True) gives [B, C], even when _root is B.
    ''' </summary>
    Public Function GetPath(node As BaseNode, bofull As Boolean) As TreePath
        If bofull Then
            ' solo esternamente
            If node.Parent Is Nothing Then
                Return TreePath.Empty
            Else
                ' Nodes are pushed from node upward, and Stack.ToArray returns the last pushed
                ' first, so the array runs from the top down.
                Dim gerarchia As New Stack(Of Object)
                Dim parent = node.Parent
                ' The loop stops one level below the node that has no parent, so that node never
                ' enters the path.
                Do While (parent IsNot Nothing)
                    gerarchia.Push(node)
                    node = node.Parent
                    parent = Nothing
                    If Not node Is Nothing Then
                        parent = node.Parent
                    End If
                Loop
                Return New TreePath(gerarchia.ToArray())
            End If
        Else
            Return GetPath(node)
        End If
    End Function
    ''' <summary>
    ''' node must be _root or one of its descendants, because the walk stops only on reaching _root.
    ''' The path excludes _root, which is the form priFindNode expects.
    ''' </summary>
    Public Function GetPath(ByVal node As BaseNode) As TreePath
        If node = _root Then Return TreePath.Empty
        Dim stack As New Stack(Of Object)
        Do While node <> _root
            stack.Push(node)
            node = node.Parent
        Loop
        Return New TreePath(stack.ToArray)
    End Function
    ''' <summary>
    ''' The inverse of GetPath(node): an empty path stands for _root, and any other path is resolved
    ''' level by level from _root.
    ''' </summary>
    Public Function FindNode(ByVal path As TreePath) As BaseNode
        If path.IsEmpty Then Return _root
        Return priFindNode(_root, path, 0)
    End Function
    ''' <summary>
    ''' First searches the whole subtree under _root, depth first. Only when nothing is found and
    ''' _root hangs under another node does it widen the search to the topmost ancestor, so sibling
    ''' branches are covered too.
    ''' </summary>
    Public Function FindNodeByGUID(ByVal gGUID As Guid) As BaseNode
        ' cerca se c'è
        Dim nParent As BaseNode = priFindNodeByGUID(_root, gGUID, True)
        If nParent Is Nothing AndAlso _root.Parent IsNot Nothing Then
            ' cerca magari negli altri rami solo se non cè
            Dim nParPar As BaseNode = CType(GetPath(_root, True).FirstNode, BaseNode).Parent
            If nParPar IsNot Nothing Then nParent = priFindNodeByGUID(nParPar, gGUID, True)
        End If
        Return nParent
    End Function
#End Region
#Region "Populators Load & Sync"
    ''' <summary>
    ''' Each reader row is placed at the index equal to its position in the reader, so the children
    ''' end up in row order. If DataLoading is cancelled or returns no open reader, the result is
    ''' Nothing and the children are left untouched.
    ''' </summary>
    Protected Overridable Function proLoadChildren(ByRef nParent As BaseNode) As System.Collections.IEnumerable
        ' carica i nodi nelle coordinate richieste
        ' Evento di richiesta Caricamento dal database
        Dim drData As DbDataReader = OnDataLoading(nParent)

        If drData IsNot Nothing AndAlso drData.IsClosed = False Then
            ' nodeindex is the target position of the current row. It goes up by one for every row
            ' read, whether the row is new or matched.
            Dim nodeindex As Integer = 0
            ' One timestamp is used for the whole pass. Nodes stamped with it are newer than
            ' nothing in proCleanNode's test, so they are kept.
            Dim dtNew As DateTime = Now
            ' Starts at the old child count and loses one for each matched child. If it reaches
            ' zero, every previous child was matched and proCleanNode skips the scan.
            Dim previous As Integer = nParent.Nodes.Count
            Try
            Do While drData.Read()
                ' A null GUID is looked up as Guid.Empty, and a null dtModifica as
                ' DateTime.MinValue.
                Dim gGUID As Guid = BaseApp.NotNull(drData("GUID"), Guid.Empty)
                Dim tModifica As DateTime = BaseApp.NotNull(drData("dtModifica"), DateTime.MinValue)
                ' Only direct children of nParent are searched, not deeper levels.
                Dim newNode As BaseNode = priFindNodeByGUID(nParent, gGUID, False)
                If newNode Is Nothing Then
                    'nuovo
                    newNode = Factory.Create(TableName, Root.GroupName, drData)
                    newNode.Model = Me
                    newNode.UltimoAggiornamento = dtNew
                    nParent.InsertChild(nodeindex, newNode, True)
                Else
                    'esiste già controllo se devo simncronizzare
                    If newNode.UltimaModifica <> tModifica Then
                        ' The node is re-read from the row only when its stored modification time
                        ' differs from the row's dtModifica.
                        newNode.Sync(drData)
                    End If
                    newNode.UltimoAggiornamento = dtNew
                    previous -= 1
                    'verifico se il nodo è nella posizione corretta
                    If newNode.Index <> nodeindex Then
                        ' A matched node at the wrong index is taken out and reinserted at
                        ' nodeindex, so the order follows the reader.
                        nParent.Nodes.RemoveAt(newNode.Index)
                        nParent.InsertChild(nodeindex, newNode)
                    End If
                End If
                nodeindex += 1
            Loop
            Finally
            'chiudo
            drData.Close()
            End Try
            ' The reader has already been closed in the Finally block, even if reading failed part
            ' way.
            drData = Nothing
            proCleanNode(nParent, dtNew, previous)
            Return nParent.Nodes
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Follows the same GUID matching as proLoadChildren, but matched nodes are always synced and
    ''' are not moved to a new position. Unlike the load path, a missing or empty row array still
    ''' triggers cleaning.
    ''' </summary>
    Protected Overridable Function proSyncChildren(ByRef nParent As BaseNode) As System.Collections.IEnumerable
        ' carica i nodi nelle coordinate richieste
        ' Evento di richiesta Caricamento dalla collection
        Dim daRows() As DataRow = OnDataSyncing(nParent)

        If daRows IsNot Nothing AndAlso daRows.Length > 0 Then
            Dim nodeindex As Integer = 0
            Dim dtNew As DateTime = Now
            Dim previous As Integer = nParent.Nodes.Count
            For Each drRow As DataRow In daRows
                ' A null GUID is looked up as Guid.Empty.
                Dim gGUID As Guid = BaseApp.NotNull(drRow("GUID"), Guid.Empty)
                Dim newNode As BaseNode = priFindNodeByGUID(nParent, gGUID, False)
                If newNode Is Nothing Then
                    'nuovo
                    Dim tableregistra As String
                    ' Models built from a DataRow have an empty TableName, so the row's own table
                    ' name is used in that case.
                    tableregistra = If(String.IsNullOrEmpty(TableName), drRow.Table.TableName, TableName)
                    'gestisco Componenti e Requisiti
                    If tableregistra = "norPericolo" Or tableregistra = "Requisito" Then
                        ' For these two table names the node is created without the parent's group
                        ' name.
                        newNode = Factory.Create(drRow.Table.TableName, drRow)
                    Else
                        newNode = Factory.Create(drRow.Table.TableName, nParent.GroupName, drRow)
                    End If
                    newNode.Model = Me
                    newNode.UltimoAggiornamento = dtNew
                    nParent.InsertChild(nodeindex, newNode, True)
                Else
                    newNode.Sync(drRow)
                    newNode.UltimoAggiornamento = dtNew
                    ' Each matched child lowers the count of previous children that may still be
                    ' stale.
                    previous -= 1
                End If
                nodeindex += 1
            Next
            proCleanNode(nParent, dtNew, previous)
            Return nParent.Nodes
        End If
        ' With no rows, proCleanNode runs with the current time and the full child count. Every
        ' child stamped before now, other than NodeComponenti, is moved to Trash.
        proCleanNode(nParent)
        Return Nothing
    End Function
    Protected Overridable Function proCleanNode(nParent As BaseNode) As Integer
        Return proCleanNode(nParent, Now(), nParent.Nodes.Count)
    End Function
    ''' <summary>
    ''' Moves every child of nParent that is not a NodeComponenti and whose UltimoAggiornamento is
    ''' earlier than dtUltimoAggiornamento into Trash. It returns how many were moved.
    ''' iTotPreviousNodes only gates the scan and sizes the list: at zero or below, nothing is moved
    ''' and 0 is returned.
    ''' </summary>
    Protected Overridable Function proCleanNode(nParent As BaseNode, dtUltimoAggiornamento As DateTime, iTotPreviousNodes As Integer) As Integer
        'elimina o sposta gli elementi vecchi
        If iTotPreviousNodes > 0 Then
            ' Candidates are gathered in a separate list before any move, so nParent.Nodes is not
            ' altered while it is being enumerated.
            Dim movenodes As New List(Of BaseNode)(iTotPreviousNodes)
            ' individuo i nodi che vanno rimossi o spostati
            ' non tratto i componenti/requisiti/perche hanno regole piu complicate del sync
            For Each childnode In nParent.Nodes
                ' NodeComponenti children are never moved here, whatever their timestamp.
                If Not TypeOf (childnode) Is NodeComponenti AndAlso childnode.UltimoAggiornamento < dtUltimoAggiornamento Then
                    movenodes.Add(childnode)
                End If
            Next
            ' sposto i nodi nel cestino
            Dim countremove As Integer = 0
            For Each removenode In movenodes
                Trash.AddChild(removenode)
                countremove += 1
            Next
            Return countremove
        End If
        Return 0
    End Function
#End Region
#Region "Metodi Privati"
    ''' <summary>
    ''' Compares each child of nRoot with the path element at iLevel and descends into the first
    ''' match. The match at the last level is the result. A level with no match gives Nothing.
    ''' </summary>
    Private Function priFindNode(ByVal nRoot As BaseNode, ByVal tPath As TreePath, iLevel As Integer) As BaseNode
        For Each nNode As BaseNode In nRoot.Nodes
            If nNode = CType(tPath.FullPath(iLevel), BaseNode) Then
                ' Example: a path of length 2 matches level 0 among _root's children, then returns
                ' the level 1 match among that child's children.
                If iLevel = tPath.FullPath.Length - 1 Then
                    Return nNode
                Else
                    Return priFindNode(nNode, tPath, iLevel + 1)
                End If
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Pre-order depth-first search: each child is checked, then its subtree, before the next
    ''' sibling. With boSubSearch False only the direct children of nRoot are checked. The first
    ''' node with the GUID wins.
    ''' </summary>
    Private Function priFindNodeByGUID(ByVal nRoot As BaseNode, ByVal gGUID As Guid, boSubSearch As Boolean) As BaseNode
        For Each nNode As BaseNode In nRoot.Nodes
            ' cerco se stesso
            If nNode.GUID = gGUID Then
                Return nNode
            End If
            ' cerco nei sottonodi
            If boSubSearch Then
                If nNode.Nodes IsNot Nothing AndAlso nNode.Nodes.Count > 0 Then
                    Dim nFromNodes As BaseNode = priFindNodeByGUID(nNode, gGUID, True)
                    If nFromNodes IsNot Nothing Then Return nFromNodes
                End If
            End If
        Next
        Return Nothing
    End Function
#End Region
#Region "Populators"
    ''' <summary>
    ''' Returns Nothing when the path does not resolve to a node. Otherwise the result is whatever
    ''' ProcessChildren produces.
    ''' </summary>
    Public Function GetChildren(ByVal tPath As TreePath) As IEnumerable Implements ITreeModel.GetChildren
        Dim dmCollection As System.Collections.IEnumerable = Nothing

        'cerco il nodo
        Dim nParent As BaseNode = FindNode(tPath)

        'evento per evitare ricorsione sui nodi folder
        ' per evitare che inneschi altri Sync o Update alzo preventivamente il flag di SuspendEvent
        ' altrimenti lentezza o ricorsioni impreviste
        If nParent IsNot Nothing Then
            Dim omanager As ITreeModelEventHelper = Nothing
            Dim sospendi As Boolean = False
            ' The flag is set on the node's own model, which may be a different model sharing the
            ' same handlers, not necessarily on this instance.
            If nParent.Model IsNot Nothing AndAlso TypeOf (nParent.Model) Is ITreeModelEventHelper Then
                omanager = CType(nParent.Model, ITreeModelEventHelper)
            End If
            If omanager IsNot Nothing Then
                ' The previous value is kept so that nested calls do not switch suspension off
                ' early.
                sospendi = omanager.SuspendEvents
                omanager.SuspendEvents = True
            End If

            ' Passing Nothing lets ProcessChildren choose between loading and syncing.
            dmCollection = ProcessChildren(nParent, Nothing)

            If omanager IsNot Nothing Then omanager.SuspendEvents = sospendi
        End If
        Return dmCollection
    End Function
    ''' <summary>
    ''' A path that does not resolve to a node raises ArgumentException rather than returning False.
    ''' </summary>
    Public Function IsLeaf(ByVal treePath As TreePath) As Boolean Implements ITreeModel.IsLeaf
        ' cerco WP
        Dim nParent As BaseNode = FindNode(treePath)
        If nParent IsNot Nothing Then Return nParent.IsLeaf
        Throw New ArgumentException("treePath")
    End Function

#End Region
#Region "Events"
    ''' <summary>
    ''' Created on first access. Checks elsewhere test _events directly so that they do not create
    ''' the list just to find it empty.
    ''' </summary>
    ReadOnly Property Events As System.ComponentModel.EventHandlerList Implements ITreeModelEventHelper.Events
        Get
            If _events Is Nothing Then _events = New System.ComponentModel.EventHandlerList
            Return _events
        End Get
    End Property
    ' gestione eventi
    Private boSuspendEvents As Boolean = False
    ''' <summary>
    ''' Stored per instance, not in the shared EventHandlerList, so each model keeps its own flag.
    ''' </summary>
    Public Property SuspendEvents As Boolean Implements ITreeModelEventHelper.SuspendEvents
        Get
            Return boSuspendEvents
        End Get
        Set(ByVal value As Boolean)
            boSuspendEvents = value
        End Set
    End Property
    Public Function ProcessChildren(ByVal tPath As TreePath) As System.Collections.IEnumerable Implements ITreeModelEventHelper.ProcessChildren
        Dim dmCollection As System.Collections.IEnumerable = Nothing
        'cerco il nodo
        Dim nParent As BaseNode = FindNode(tPath)
        If nParent IsNot Nothing Then
            dmCollection = ProcessChildren(nParent, Nothing)
        End If
        Return dmCollection
    End Function
    ''' <summary>
    ''' These keys select the load and sync handlers in the EventHandlerList. ProcessChildren
    ''' compares delegates fetched with them.
    ''' </summary>
    Private Const EVENT_LOAD As String = "DataLoading"
    Private Const EVENT_SYNC As String = "DataSyncing"
    ''' <summary>
    ''' With delEvent Nothing, the DataLoading handler is preferred if one is registered, otherwise
    ''' DataSyncing is used. A delegate that is neither stored handler selects no branch, and the
    ''' result is Nothing. If no list exists yet, nothing is loaded.
    ''' </summary>
    Public Function ProcessChildren(ByVal nParent As BaseNode, ByVal delEvent As [Delegate]) As System.Collections.IEnumerable Implements ITreeModelEventHelper.ProcessChildren
        Dim dmChildren As IEnumerable = Nothing
        If _events Is Nothing Then Return dmChildren

        ' controlla gli eventi quando non lulii quelli che arrivano dal conpstructor Nothing
        If delEvent Is Nothing Then delEvent = If(Events(EVENT_LOAD) IsNot Nothing, Events(EVENT_LOAD), Events(EVENT_SYNC))

        ' The comparison is by reference against the combined delegate currently stored under each
        ' key.
        If delEvent Is Events(EVENT_LOAD) Then
            dmChildren = proLoadChildren(nParent)
        ElseIf delEvent Is Events(EVENT_SYNC) Then
            dmChildren = proSyncChildren(nParent)
        End If

        Return dmChildren
    End Function
#Region "LOAD - I'm running the show here"
    ''' <summary>
    ''' Returns Nothing when no handler is registered or a handler sets Cancel. Otherwise it returns
    ''' the reader the handlers placed in the event args.
    ''' </summary>
    Friend Function OnDataLoading(nNode As BaseNode) As DbDataReader Implements ITreeModelEventHelper.OnDataLoading
        If _events Is Nothing OrElse Events(EVENT_LOAD) Is Nothing Then Return Nothing

        ' A Nothing node produces args without a node.
        Dim e As BaseTreeModelDataLoadingCancelEventArgs = If(nNode Is Nothing, New BaseTreeModelDataLoadingCancelEventArgs(), New BaseTreeModelDataLoadingCancelEventArgs(nNode))
        RaiseEvent DataLoading(Me, e)
        Return If(e.Cancel, Nothing, e.DataReader)
    End Function
    ''' <summary>
    ''' Add and remove go through the shared list, so a handler added here also reaches models that
    ''' share this list.
    ''' </summary>
    Public Shadows Custom Event DataLoading As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataLoadingCancelEventArgs) Implements ITreeModelEventHelper.DataLoading
        AddHandler(value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataLoadingCancelEventArgs))
            Events.AddHandler(EVENT_LOAD, value)
        End AddHandler
        RemoveHandler(value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataLoadingCancelEventArgs))
            Events.RemoveHandler(EVENT_LOAD, value)
        End RemoveHandler
        RaiseEvent(sender As ITreeModel, e As BaseTreeModelDataLoadingCancelEventArgs)
            ' Fetches the combined delegate for the key, so every registered handler runs in order
            ' on the same args.
            Dim handler As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataLoadingCancelEventArgs) = CType(Events(EVENT_LOAD), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataLoadingCancelEventArgs))
            If Not (handler Is Nothing) Then
                handler(sender, e)
            End If
        End RaiseEvent
    End Event
#End Region
#Region "SYNC.ING - I'm running the show here"
    ''' <summary>
    ''' Returns Nothing when no handler is registered or a handler sets Cancel. Otherwise it returns
    ''' the rows the handlers supplied.
    ''' </summary>
    Friend Function OnDataSyncing(nNode As BaseNode) As DataRow() Implements ITreeModelEventHelper.OnDataSyncing
        If _events Is Nothing OrElse Events(EVENT_SYNC) Is Nothing Then Return Nothing
        Dim e As BaseTreeModelDataSyncingCancelEventArgs = If(nNode Is Nothing, New BaseTreeModelDataSyncingCancelEventArgs(), New BaseTreeModelDataSyncingCancelEventArgs(nNode))
        RaiseEvent DataSyncing(Me, e)
        Return If(e.Cancel, Nothing, e.SourceRows)
    End Function
    Public Shadows Custom Event DataSyncing As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs) Implements ITreeModelEventHelper.DataSyncing
        AddHandler(value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs))
            Events.AddHandler(EVENT_SYNC, value)
        End AddHandler
        RemoveHandler(value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs))
            Events.RemoveHandler(EVENT_SYNC, value)
        End RemoveHandler
        RaiseEvent(sender As ITreeModel, e As BaseTreeModelDataSyncingCancelEventArgs)
            Dim handler As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs) = CType(Events(EVENT_SYNC), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs))
            If Not (handler Is Nothing) Then
                handler(sender, e)
            End If
        End RaiseEvent
    End Event
#End Region
#Region "CheckState.ing - I'm running the show here"
    ''' <summary>
    ''' Returns Nothing when no handler is registered or the request is cancelled. Otherwise it
    ''' returns the args, which handlers may have filled in.
    ''' </summary>
    Friend Function OnCheckStateGetting(nNode As BaseNode) As BaseTreeModelDataCheckStateCancelEventArgs Implements ITreeModelEventHelper.OnCheckStateGetting
        Dim ev As BaseTreeModelDataCheckStateCancelEventArgs = Nothing
        ' se esiste il model acvvisa
        If _events Is Nothing OrElse Events("CheckStateGetting") Is Nothing Then Return ev

        ev = New BaseTreeModelDataCheckStateCancelEventArgs(nNode)
        RaiseEvent CheckStateGetting(Me, ev)
        Return If(ev.Cancel, Nothing, ev)
    End Function
    Public Shadows Custom Event CheckStateGetting As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs) Implements ITreeModelEventHelper.CheckStateGetting
        AddHandler(value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
            Events.AddHandler("CheckStateGetting", value)
        End AddHandler
        RemoveHandler(value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
            Events.RemoveHandler("CheckStateGetting", value)
        End RemoveHandler
        RaiseEvent(sender As ITreeModel, e As BaseTreeModelDataCheckStateCancelEventArgs)
            Dim handler As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs) = CType(Events("CheckStateGetting"), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
            If Not (handler Is Nothing) Then
                handler(sender, e)
            End If
        End RaiseEvent
    End Event
#End Region
#Region "CheckState.er - I'm running the show here"
    ''' <summary>
    ''' Returns True when no handler is registered. Otherwise it returns True unless a handler
    ''' cancelled the new check state.
    ''' </summary>
    Friend Function OnCheckStatePutting(nNode As BaseNode, iNewCheckValue As CheckState) As Boolean Implements ITreeModelEventHelper.OnCheckStatePutting
        Dim oretval As Boolean = True
        ' se esiste il model acvvisa
        If _events IsNot Nothing AndAlso Not Events("CheckStatePutting") Is Nothing Then
            ' avvisa che è cambiata la selezione
            Dim args As New BaseTreeModelDataCheckStateCancelEventArgs(nNode)
            args.CheckState = iNewCheckValue
            RaiseEvent CheckStatePutting(Me, args)
            ' solo se non cambiato lo refresho
            oretval = Not args.Cancel
        End If
        Return oretval
    End Function
    Public Shadows Custom Event CheckStatePutting As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs) Implements ITreeModelEventHelper.CheckStatePutting
        AddHandler(value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
            Events.AddHandler("CheckStatePutting", value)
        End AddHandler
        RemoveHandler(value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
            Events.RemoveHandler("CheckStatePutting", value)
        End RemoveHandler
        RaiseEvent(sender As ITreeModel, e As BaseTreeModelDataCheckStateCancelEventArgs)
            Dim handler As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs) = CType(Events("CheckStatePutting"), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
            If Not (handler Is Nothing) Then
                handler(sender, e)
            End If
        End RaiseEvent
    End Event
#End Region
#Region "Update.ing /// Struttura cambiata"
    ''' <summary>
    ''' Raised only when a handler is registered. The caller builds the args.
    ''' </summary>
    Friend Sub OnNodesChanged(args As TreeModelEventArgs) Implements ITreeModelEventHelper.OnNodesChanged
        ' se possibile usare OnNodesChanged(nodeNode As BaseNode)
        ' usato direttamente su .Sync e .Update
        If _events IsNot Nothing AndAlso Not Events("NodesChanged") Is Nothing Then
            RaiseEvent NodesChanged(Me, args)
        End If
    End Sub
    ''' <summary>
    ''' Reports nNode as changed at its index under its parent. The path is the parent's full path
    ''' from the topmost ancestor. Nodes without a parent raise nothing.
    ''' </summary>
    Friend Sub OnNodesChanged(nNode As BaseNode) Implements ITreeModelEventHelper.OnNodesChanged
        If _events IsNot Nothing AndAlso Not Events("NodesChanged") Is Nothing AndAlso nNode IsNot Nothing AndAlso nNode.Parent IsNot Nothing Then
            Dim dpath As TreePath = GetPath(nNode.Parent, True)
            If dpath IsNot Nothing Then
                ' The args carry one index and one node.
                Dim dargs As New TreeModelEventArgs(dpath, New Integer() {nNode.Index}, New Object() {nNode})
                OnNodesChanged(dargs)
            End If
        End If
    End Sub
    Public Shadows Custom Event NodesChanged As EventHandler(Of TreeModelEventArgs) Implements ITreeModel.NodesChanged
        AddHandler(value As EventHandler(Of TreeModelEventArgs))
            Events.AddHandler("NodesChanged", value)
        End AddHandler
        RemoveHandler(value As EventHandler(Of TreeModelEventArgs))
            Events.RemoveHandler("NodesChanged", value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As TreeModelEventArgs)
            Dim d As EventHandler(Of TreeModelEventArgs) = CType(Events("NodesChanged"), EventHandler(Of TreeModelEventArgs))
            If Not (d Is Nothing) Then d(sender, e)
        End RaiseEvent
    End Event
    ''' <summary>
    ''' Raised only when a StructureChanged handler is registered.
    ''' </summary>
    Public Sub OnStructureChanged(ByVal args As TreePathEventArgs) Implements ITreeModelEventHelper.OnStructureChanged
        If _events IsNot Nothing AndAlso Not Events("StructureChanged") Is Nothing Then
            RaiseEvent StructureChanged(Me, args)
        End If
    End Sub
    Public Shadows Custom Event StructureChanged As EventHandler(Of TreePathEventArgs) Implements ITreeModel.StructureChanged
        AddHandler(value As EventHandler(Of TreePathEventArgs))
            Events.AddHandler("StructureChanged", value)
        End AddHandler
        RemoveHandler(value As EventHandler(Of TreePathEventArgs))
            Events.RemoveHandler("StructureChanged", value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As TreePathEventArgs)
            Dim d As EventHandler(Of TreePathEventArgs) = CType(Events("StructureChanged"), EventHandler(Of TreePathEventArgs))
            If Not (d Is Nothing) Then d(sender, e)
        End RaiseEvent
    End Event
#End Region
#Region "Insert.ing /// Aggiunta di un elemento alla collection"
    ''' <summary>
    ''' The parent's path is the full path from the topmost ancestor, and the args carry the single
    ''' inserted node and its index.
    ''' </summary>
    Friend Sub OnNodeInserted(parent As BaseNode, index As Integer, node As BaseNode) Implements ITreeModelEventHelper.OnNodeInserted
        ' individuo il path del parent
        If _events IsNot Nothing AndAlso Not Events("NodesInserted") Is Nothing Then
            Dim args As New TreeModelEventArgs(GetPath(parent, True), New Integer() {index}, New Object() {node})
            RaiseEvent NodesInserted(Me, args)
        End If
    End Sub
    Public Shadows Custom Event NodesInserted As EventHandler(Of TreeModelEventArgs) Implements ITreeModel.NodesInserted
        AddHandler(value As EventHandler(Of TreeModelEventArgs))
            Events.AddHandler("NodesInserted", value)
        End AddHandler
        RemoveHandler(value As EventHandler(Of TreeModelEventArgs))
            Events.RemoveHandler("NodesInserted", value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As TreeModelEventArgs)
            Dim d As EventHandler(Of TreeModelEventArgs) = CType(Events("NodesInserted"), EventHandler(Of TreeModelEventArgs))
            If Not (d Is Nothing) Then d(sender, e)
        End RaiseEvent
    End Event
#End Region
#Region "Remove.ing /// Rimozione di un elemento dalla collection"
    ''' <summary>
    ''' Built the same way as the insertion args: the parent's full path plus the single index and
    ''' node.
    ''' </summary>
    Friend Sub OnNodeRemoved(parent As BaseNode, index As Integer, node As BaseNode) Implements ITreeModelEventHelper.OnNodeRemoved
        ' individuo il path del parent
        If _events IsNot Nothing AndAlso Not Events("NodesRemoved") Is Nothing Then
            Dim args As New TreeModelEventArgs(GetPath(parent, True), New Integer() {index}, New Object() {node})
            RaiseEvent NodesRemoved(Me, args)
        End If
    End Sub
    Public Shadows Custom Event NodesRemoved As EventHandler(Of TreeModelEventArgs) Implements ITreeModel.NodesRemoved
        AddHandler(value As EventHandler(Of TreeModelEventArgs))
            Events.AddHandler("NodesRemoved", value)
        End AddHandler
        RemoveHandler(value As EventHandler(Of TreeModelEventArgs))
            Events.RemoveHandler("NodesRemoved", value)
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As TreeModelEventArgs)
            Dim d As EventHandler(Of TreeModelEventArgs) = CType(Events("NodesRemoved"), EventHandler(Of TreeModelEventArgs))
            If Not (d Is Nothing) Then d(sender, e)
        End RaiseEvent
    End Event
#End Region
#End Region
#Region "Inizializzatori"
    ''' <summary>
    ''' Reuses the EventHandlerList of the root's current model when that model implements
    ''' ITreeModelEventHelper. The new model then raises the same handlers.
    ''' </summary>
    Public Sub New(ByVal sTabellaNEW As String, nRootNEW As BaseNode)
        Me.New(sTabellaNEW, nRootNEW, If(nRootNEW IsNot Nothing AndAlso nRootNEW.Model IsNot Nothing AndAlso TypeOf (nRootNEW.Model) Is ITreeModelEventHelper, CType(nRootNEW.Model, ITreeModelEventHelper).Events, Nothing))
    End Sub
    Public Sub New(ByVal row As DataRow)
        Me.New(row, Nothing)
    End Sub
    ''' <summary>
    ''' An explicit event list takes priority over the one from the root's model. The root is given
    ''' this model only when it has none, so a root owned by another model stays with that model.
    ''' </summary>
    Public Sub New(ByVal sTabellaNEW As String, nRootNEW As BaseNode, cEventsNEW As EventHandlerList)
        Me.New()
        _root = nRootNEW
        _tablename = sTabellaNEW
        If cEventsNEW IsNot Nothing Then
            _events = cEventsNEW
        ElseIf _root IsNot Nothing AndAlso _root.Model IsNot Nothing AndAlso TypeOf (_root.Model) Is ITreeModelEventHelper Then
            _events = CType(_root.Model, ITreeModelEventHelper).Events
        End If
        ' The root is not re-owned here, so events from the root itself go on reaching its
        ' original model.
        If _root IsNot Nothing AndAlso _root.Model Is Nothing Then _root.Model = Me
    End Sub
    ''' <summary>
    ''' The root is built from the row by the factory and is always owned by this model. TableName
    ''' stays empty, so child syncing uses the rows' own table names.
    ''' </summary>
    Public Sub New(ByVal row As DataRow, cEventsNEW As EventHandlerList)
        Me.New()
        If cEventsNEW IsNot Nothing Then _events = cEventsNEW
        _root = Factory.Create(row.Table.TableName, row)
        _root.Model = Me
    End Sub
    ''' <summary>
    ''' Used only by the other constructors to run field initialisers before they set the root,
    ''' table and events.
    ''' </summary>
    Private Sub New()
    End Sub
#End Region
    ''' <summary>
    ''' Stays Nothing until handlers are added or a list is passed in. Raise and load checks treat
    ''' Nothing as having no handlers.
    ''' </summary>
    Private _events As EventHandlerList = Nothing
    ' la struttura vera e propria dell'albero
    Private _root As BaseNode = Nothing
    ''' <summary>
    ''' Backing field for Trash, created on first use.
    ''' </summary>
    Private _trash As BaseNode = Nothing
    ' tabella di base da cui carica/genera i figli
    Private _tablename As String = String.Empty
    ' colonna parent
    Private _parentcolumn As String = String.Empty
    ' Factory Autocostruttore elementi
    Private _factory As BaseNodeFactory = Nothing
End Class

End Namespace
