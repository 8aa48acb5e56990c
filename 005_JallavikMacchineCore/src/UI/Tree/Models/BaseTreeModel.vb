' Supplies an Aga tree model over BaseNode objects whose children are filled on demand from
' DataLoading readers or DataSyncing row arrays provided by event subscribers. GetChildren
' resolves the view's path with FindNode and hands the parent node to ProcessChildren, which picks
' the load pass or the sync pass. Both passes merge rows into the existing children by GUID:
' missing nodes are created through Factory, matched ones are updated and reordered, and unmatched
' ones are moved under Trash by proCleanNode. NodeMacchina and NodeOrderedFT parents take their
' children from other sources instead. Events are stored by key in one lazily created
' EventHandlerList, which may be shared with the root's earlier model.
Imports System.ComponentModel
Imports Jallavik.DataObjects.Library
Imports Aga.Controls.Tree
Imports System.Data.Common
Imports System.Collections.ObjectModel
Imports System.Data
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.App
Imports Jallavik.Macchine.Core.UI.Tree.Events
Imports Jallavik.Macchine.Core.UI.Tree.Nodes
Imports System.Runtime.CompilerServices

Namespace UI.Tree.Models
    ''' <summary>
    ''' Every path, lookup and event path in this class is measured from the root fixed by the
    ''' constructor, so nodes hanging under a different root cannot be resolved here.
    ''' </summary>
    Public Class BaseTreeModel
        Implements Aga.Controls.Tree.ITreeModel, ITreeModelEventHelper

        ''' <summary>
        ''' Assigned only in the constructor and never replaced; Nodes and FindNode with a non-empty
        ''' path dereference it, so a model built with a Nothing root fails there.
        ''' </summary>
        Private _root As BaseNode = Nothing
        ''' <summary>
        ''' Created on first read of Trash; proCleanNode hands it every stale child, and nothing in
        ''' this class ever empties it.
        ''' </summary>
        Private _trash As BaseNode = Nothing
        ''' <summary>
        ''' Created on first read of Factory and reused to build the node for every row, in both
        ''' passes, that matches no existing child.
        ''' </summary>
        Private _factory As BaseNodeFactory = Nothing
        ''' <summary>
        ''' Stays Nothing until a handler subscribes through Events or the constructor adopts
        ''' another model's list. Each On... method tests it first, so raising an event never
        ''' creates it.
        ''' </summary>
        Private _events As EventHandlerList

        ''' <summary>
        ''' Backing field for SuspendEvents; GetChildren sets it on the parent node's model, which
        ''' may be this one, for the duration of a load and then restores the earlier value.
        ''' </summary>
        Private boSuspendEvents As Boolean = False

        ' The keys of the DataLoading and DataSyncing handlers in Events (as in BaseOrderedTreeModel).
        Private Const EVENT_LOAD As String = "DataLoading"
        Private Const EVENT_SYNC As String = "DataSyncing"

        Private sAlternativeIdentityStringColumnNameIfGUIDIsEmpty As String = String.Empty
        ''' <summary>
        ''' Name of a reader column whose string value, passed through CreateGuid, gives the
        ''' identity of a row whose GUID column reads as Guid.Empty. Only proLoadChildren reads it,
        ''' and the default empty string turns the fallback off.
        ''' </summary>
        Public Property AlternativeIdentityStringColumnNameIfGUIDIsEmpty As String
            Get
                Return sAlternativeIdentityStringColumnNameIfGUIDIsEmpty
            End Get

            Set(value As String)
                sAlternativeIdentityStringColumnNameIfGUIDIsEmpty = value
            End Set
        End Property

#Region "Trash - Factory"

        Public ReadOnly Property Root As BaseNode
            Get
                Return _root
            End Get
        End Property

        ''' <summary>
        ''' Overridable, so a subclass can supply its own holder. The default is a bare BaseNode
        ''' made on first read and shared by every proCleanNode call on this instance.
        ''' </summary>
        Protected Overridable ReadOnly Property Trash As BaseNode
            Get
                If _trash Is Nothing Then
                    _trash = New BaseNode()
                End If
                Return _trash
            End Get
        End Property

        ''' <summary>
        ''' Collezione di nodi del Modello (hook per agevolare certe operazioni)
        ''' </summary>
        Public ReadOnly Property Nodes As Collection(Of BaseNode)
            Get
                ' Reads _root directly, so it needs a root that is not Nothing.
                Return _root.Nodes
            End Get
        End Property

        ''' <summary>
        ''' The default factory is built once and reused for all rows of all passes.
        ''' </summary>
        Public ReadOnly Property Factory As BaseNodeFactory
            Get
                If _factory Is Nothing Then
                    _factory = New BaseNodeFactory()
                End If
                Return _factory
            End Get
        End Property

#End Region

#Region "Get Path"

        ''' <summary>
        ''' Builds the path the view uses to address node: the chain from Root's child down to node
        ''' itself, with Root excluded. Node must be Root or lie below it, because the walk follows
        ''' Parent until it meets Root and has no other stopping point.
        ''' </summary>
        Public Function GetPath(node As BaseNode) As TreePath
            If node Is _root Then
                Return TreePath.Empty
            Else
                ' A stack reverses the upward walk. Nodes are pushed deepest first and ToArray
                ' lists them in pop order, so for Root > A > B, GetPath(B) pushes B then A and the
                ' array is {A, B}.
                Dim nodes As Stack(Of Object) = New Stack(Of Object)()
                Do While Not node Is _root
                    nodes.Push(node)
                    node = node.Parent
                Loop

                Return New TreePath(nodes.ToArray())
            End If
        End Function

        ''' <summary>
        ''' Inverse of GetPath. The empty path means Root; otherwise the path elements are matched
        ''' level by level by reference, so for {A, B}, A must be a child of Root and B a child of
        ''' A. If any level is missing, the result is Nothing.
        ''' </summary>
        Public Function FindNode(path As TreePath) As BaseNode
            If path.IsEmpty Then
                Return _root
            Else
                Return priFindNode(_root, path, 0)
            End If
        End Function

        ''' <summary>
        ''' Scans nRoot's children for the path element at iLevel. On a hit it returns that child at
        ''' the last level or descends one level; it commits to the first hit and never goes back to
        ''' try other siblings.
        ''' </summary>
        Private Function priFindNode(nRoot As BaseNode, tPath As TreePath, iLevel As Integer) As BaseNode
            For Each nChild As BaseNode In nRoot.Nodes
                If nChild Is tPath.FullPath(iLevel) Then
                    If iLevel = tPath.FullPath.Length - 1 Then
                        Return nChild
                    Else
                        Return priFindNode(nChild, tPath, iLevel + 1)
                    End If
                End If
            Next

            Return Nothing
        End Function


        ''' <summary>
        ''' Searches the whole tree below Root, the same as the two-argument overload with
        ''' boSubSearch True.
        ''' </summary>
        Public Function FindNodeByGUID(gGUID As Guid) As BaseNode
            Return priFindNodeByGUID(_root, gGUID, True)
        End Function


        ''' <summary>
        ''' With boSubSearch False, only Root's direct children are compared.
        ''' </summary>
        Public Function FindNodeByGUID(gGUID As Guid, boSubSearch As Boolean) As BaseNode
            Return priFindNodeByGUID(_root, gGUID, boSubSearch)
        End Function

        ''' <summary>
        ''' Depth-first pre-order search: each child is compared, and on a miss its subtree is
        ''' searched before the next sibling, so with duplicate GUIDs the first node in that order
        ''' wins. The recursion always passes True, so boSubSearch limits only the top level; the
        ''' load and sync passes pass False so they match only the parent's own children.
        ''' </summary>
        Private Function priFindNodeByGUID(nRoot As BaseNode, gGUID As Guid, boSubSearch As Boolean) As BaseNode
            For Each nChild As BaseNode In nRoot.Nodes
                If nChild.GUID = gGUID Then
                    Return nChild
                Else
                    ' Children with a Nothing or empty Nodes collection are not entered, which
                    ' also keeps the recursion from iterating a Nothing collection.
                    If boSubSearch AndAlso (nChild.Nodes IsNot Nothing AndAlso nChild.Nodes.Count > 0) Then
                        Dim nNode = priFindNodeByGUID(nChild, gGUID, True)

                        If nNode IsNot Nothing Then
                            Return nNode
                        End If
                    End If
                End If
            Next

            Return Nothing
        End Function

#End Region

#Region "GetChildren (ITreeModel Interface)"

        ''' <summary>
        ''' Entry point the view uses to expand a node. An unknown path returns Nothing here,
        ''' whereas IsLeaf throws for the same case.
        ''' </summary>
        Public Function GetChildren(tPath As TreePath) As IEnumerable Implements ITreeModel.GetChildren
            Dim objValue As IEnumerable = Nothing

            Dim nParent As BaseNode = Me.FindNode(tPath)

            If nParent IsNot Nothing Then
                ' The parent's own model, which differs from this one when the root was adopted
                ' from another model, is the one whose SuspendEvents is raised during the load.
                ' The old value is saved so that a nested call leaves an outer True in place.
                Dim cEventsHelper As ITreeModelEventHelper = If(nParent.Model IsNot Nothing AndAlso TypeOf nParent.Model Is ITreeModelEventHelper, DirectCast(nParent.Model, ITreeModelEventHelper), Nothing)

                Dim boOldSuppressEvent As Boolean = False
                If cEventsHelper IsNot Nothing Then
                    boOldSuppressEvent = cEventsHelper.SuspendEvents
                    cEventsHelper.SuspendEvents = True
                End If

                ' With no explicit delegate, ProcessChildren chooses the pass itself. That method
                ' catches every exception internally, so the restore below is always reached.
                objValue = Me.ProcessChildren(nParent, Nothing)

                If cEventsHelper IsNot Nothing Then
                    cEventsHelper.SuspendEvents = boOldSuppressEvent
                End If
            End If

            Return objValue
        End Function

#End Region

#Region "ProcessChildren"

#Region "Load - Sync - Clean"

        ''' <summary>
        ''' Same as GetChildren but without touching SuspendEvents; this is the form exposed through
        ''' ITreeModelEventHelper.
        ''' </summary>
        Public Function ProcessChildren(tPath As TreePath) As IEnumerable Implements ITreeModelEventHelper.ProcessChildren
            Dim objValue As IEnumerable = Nothing

            Dim nParent As BaseNode = Me.FindNode(tPath)

            If nParent IsNot Nothing Then
                objValue = Me.ProcessChildren(nParent, Nothing)
            End If

            Return objValue
        End Function

        ''' <summary>
        ''' Dispatches the load and sync passes. delEvent picks the pass by reference equality with
        ''' the delegate stored under EVENT_LOAD or EVENT_SYNC, so a caller must pass the currently
        ''' stored delegate. After a second subscription the stored value is a new combined
        ''' delegate, so an older reference matches neither key and the result is Nothing.
        ''' </summary>
        Public Function ProcessChildren(nParent As BaseNode, delEvent As [Delegate]) As IEnumerable Implements ITreeModelEventHelper.ProcessChildren
            Dim objValue As IEnumerable = Nothing

            Try
                ' With no event list at all, nothing is loaded, not even for NodeMacchina or
                ' NodeOrderedFT parents.
                If _events IsNot Nothing Then
                    If delEvent Is Nothing Then
                        ' Load wins when both events have handlers. When neither has one, delEvent
                        ' stays Nothing and Nothing Is Events(EVENT_LOAD) is True, so the load
                        ' branch still runs: NodeMacchina and NodeOrderedFT parents get their
                        ' children, and any other parent gets Nothing from proLoadChildren.
                        delEvent = If(Events(EVENT_LOAD) IsNot Nothing, Events(EVENT_LOAD), Events(EVENT_SYNC))
                    End If

                    If delEvent Is Events(EVENT_LOAD) Then
                        'Se il padre è una macchina, aggiunge FascicoloTecnico Icon prima della Lista dei Componenti
                        If TypeOf nParent Is NodeMacchina Then
                            objValue = proLoadChildrenMacchina(DirectCast(nParent, NodeMacchina))
                        ElseIf TypeOf nParent Is NodeOrderedFT Then
                            objValue = proLoadChildrenFT(DirectCast(nParent, NodeOrderedFT))
                        Else
                            objValue = Me.proLoadChildren(nParent)
                        End If
                    ElseIf delEvent Is Events(EVENT_SYNC) Then
                        objValue = Me.proSyncChildren(nParent)
                    End If
                End If
            Catch ex As Exception
                ' A failure in any pass is logged and objValue is still Nothing, so the caller
                ' gets Nothing instead of an exception.
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try

            Return objValue
        End Function

        ''' <summary>
        ''' Load pass: merges the rows of the DataLoading reader into nParent's children in reader
        ''' order. A Nothing or already closed reader, which is also what a cancelled event
        ''' produces, returns Nothing and leaves the children untouched; the sync pass clears them
        ''' in that case instead.
        ''' </summary>
        Protected Overridable Function proLoadChildren(ByRef nParent As BaseNode) As IEnumerable
            Dim drReader As DbDataReader = OnDataLoading(nParent)
            If drReader IsNot Nothing AndAlso Not drReader.IsClosed Then
                ' iNextChildIndex is the slot the current row must occupy. dtUltimoAggiornamento
                ' is one timestamp shared by every node touched in this pass, and proCleanNode
                ' later treats any child stamped earlier as stale. iTotPreviousNodes counts the
                ' old children that no row has matched yet.
                Dim iNextChildIndex As Integer = 0
                Dim dtUltimoAggiornamento As Date = Now()
                Dim iTotPreviousNodes As Integer = nParent.Nodes.Count

                Try
                While drReader.Read
                    ' Every row must expose GUID, dtModifica and TableName columns, because the
                    ' reader is indexed by these names for each row.
                    Dim guID As Guid = DirectCast(BaseApp.NotNull(drReader("GUID"), Guid.Empty), Guid)
                    Dim dtLastChange As Date = DirectCast(BaseApp.NotNull(drReader("dtModifica"), Date.MinValue), Date)
                    Dim sTableName As String = DirectCast(BaseApp.NotNull(drReader("TableName"), String.Empty), String)

                    ' Only rows whose GUID reads as Guid.Empty use the alternative column, and
                    ' such rows then match existing children by the derived GUID.
                    If guID = Guid.Empty AndAlso Not String.IsNullOrEmpty(Me.AlternativeIdentityStringColumnNameIfGUIDIsEmpty) Then
                        guID = DirectCast(BaseApp.NotNull(drReader(Me.AlternativeIdentityStringColumnNameIfGUIDIsEmpty), String.Empty), String).CreateGuid()
                    End If

                    ' Matching looks only at nParent's direct children, so a GUID that exists
                    ' elsewhere in the tree still creates a new node here. A node matched once
                    ' remains a child, so a GUID repeated in the reader reuses and moves that same
                    ' node rather than creating a duplicate.
                    Dim nNode As BaseNode = priFindNodeByGUID(nParent, guID, False)
                    If nNode Is Nothing Then
                        ' A new node takes its parent's group and is inserted at the row's slot,
                        ' which shifts the later old children one place to the right.
                        nNode = Me.Factory.Create(sTableName, nParent.GroupName, drReader)
                        nNode.Model = Me
                        nNode.UltimoAggiornamento = dtUltimoAggiornamento
                        nParent.InsertChild(iNextChildIndex, nNode, True)
                    Else
                        ' Sync runs only when the stored change date differs from dtModifica, but
                        ' the node is stamped in either case so that the clean step keeps it.
                        If Date.Compare(nNode.UltimaModifica, dtLastChange) <> 0 Then
                            nNode.Sync(drReader)
                        End If
                        nNode.UltimoAggiornamento = dtUltimoAggiornamento

                        'Diminuisce il numero dei Nodi precedenti
                        iTotPreviousNodes -= 1

                        'Verifica se il Figlio è posizionato correttamente
                        If nNode.Index <> iNextChildIndex Then
                            ' Example: children [A, B, C] and rows C, A, D. C moves from slot 2 to
                            ' slot 0, giving [C, A, B]. A already sits at slot 1. D is inserted at
                            ' slot 2, giving [C, A, D, B]. B keeps its old stamp and goes to Trash
                            ' in proCleanNode.
                            nParent.Nodes.RemoveAt(nNode.Index)
                            nParent.InsertChild(iNextChildIndex, nNode)
                        End If
                    End If

                    iNextChildIndex += 1
                End While

                Finally
                ' The reader is closed once reading ends, whether normally or by an exception.
                drReader.Close()
                End Try
                drReader = Nothing

                ' After the last row, iTotPreviousNodes is the number of old children that matched
                ' no row. When it is 0, proCleanNode skips the scan entirely.
                Me.proCleanNode(nParent, dtUltimoAggiornamento, iTotPreviousNodes)

                Return nParent.Nodes
            End If

            Return Nothing
        End Function

        ''' <summary>
        ''' Children of a NodeMacchina do not come from events. They are the children
        ''' FascicoloTecnico returns for the empty path, followed by ListaComponenti, collected in a
        ''' fresh list that is not inserted into nMacchina.Nodes.
        ''' </summary>
        Protected Overridable Function proLoadChildrenMacchina(ByRef nMacchina As NodeMacchina) As IEnumerable
            If nMacchina IsNot Nothing Then
                Dim lstChildren As List(Of Object) = New List(Of Object)(2)

                'Aggiunge (a lista componenti iniziale vuota) la gestione della visualizzazione delle DIPENDENZE
                Try
                    'Aggiunge (a lista componenti iniziale vuota) la gestione della visualizzazione delle INFO
                    Dim ft = nMacchina.FascicoloTecnico
                    ' If FascicoloTecnico is Nothing, if its GetChildren returns Nothing, or if
                    ' the result is not an IEnumerable(Of Object), the exception is logged and the
                    ' list continues with only ListaComponenti.
                    lstChildren.AddRange(DirectCast(nMacchina.FascicoloTecnico.GetChildren(TreePath.Empty), IEnumerable(Of Object)))
                Catch ex As Exception
                    BaseApp.Current.GlobalLogger.Append(ex)
                End Try

                'Aggiunge (a lista componenti iniziale vuota) la gestione della visualizzazione componenti 
                If nMacchina.ListaComponenti IsNot Nothing Then
                    ' The Contains test keeps ListaComponenti from appearing twice when
                    ' FascicoloTecnico's children already include it.
                    If Not lstChildren.Contains(nMacchina.ListaComponenti) Then
                        lstChildren.Add(nMacchina.ListaComponenti)
                    End If
                End If

                Return lstChildren
            End If

            Return Nothing
        End Function

        ''' <summary>
        ''' A NodeOrderedFT belongs to its own BaseOrderedTreeModel, so its children are requested
        ''' from that model using the node's path there. A node with no model, or any failure inside
        ''' that model, is logged and yields Nothing.
        ''' </summary>
        Protected Overridable Function proLoadChildrenFT(ByRef nFT As NodeOrderedFT) As IEnumerable
            If nFT IsNot Nothing Then
                Try
                    Dim mdlFT As BaseOrderedTreeModel = nFT.Model
                    Dim chlFT As IEnumerable = mdlFT.GetChildren(mdlFT.GetPath(nFT, False))

                    Return chlFT
                Catch ex As Exception
                    BaseApp.Current.GlobalLogger.Append(ex)
                    Return Nothing
                End Try
            End If

            Return Nothing
        End Function

        ''' <summary>
        ''' Sync pass: the same merge as proLoadChildren but over DataRows from DataSyncing. Every
        ''' matched node is synced without a date check, new nodes take their table name from the
        ''' row's DataTable, and an empty GUID is not replaced from the alternative column.
        ''' </summary>
        Protected Overridable Function proSyncChildren(ByRef nParent As BaseNode) As IEnumerable
            Dim drSourceRows As DataRow() = OnDataSyncing(nParent)
            If drSourceRows IsNot Nothing AndAlso drSourceRows.Length > 0 Then
                Dim iNextChildIndex As Integer = 0
                Dim dtUltimoAggiornamento As Date = Now()
                Dim iTotPreviousNodes As Integer = nParent.Nodes.Count

                For Each drDataRow As DataRow In drSourceRows
                    Dim guID As Guid = DirectCast(BaseApp.NotNull(drDataRow("GUID"), Guid.Empty), Guid)
                    Dim nNode As BaseNode = priFindNodeByGUID(nParent, guID, False)

                    If nNode Is Nothing Then
                        Dim sTableName As String = drDataRow.Table.TableName
                        ' The new node's group is the table of the parent's current row when the
                        ' parent has one, otherwise the parent's GroupName. For example, a parent
                        ' built from a row of table X gives its new children group X.
                        Dim sCurrentGroup As String = If(nParent.CurrentRow Is Nothing, nParent.GroupName, nParent.CurrentRow.Table.TableName)

                        nNode = Me.Factory.Create(sTableName, sCurrentGroup, drDataRow)
                        nNode.Model = Me
                        nNode.UltimoAggiornamento = dtUltimoAggiornamento
                        nParent.InsertChild(iNextChildIndex, nNode, True)
                    Else
                        nNode.Sync(drDataRow)
                        nNode.UltimoAggiornamento = dtUltimoAggiornamento

                        'Diminuisce il numero dei Nodi precedenti
                        iTotPreviousNodes -= 1

                        'Verifica se il Figlio è posizionato correttamente
                        If nNode.Index <> iNextChildIndex Then
                            ' Same reordering as in the load pass, so the row order becomes the
                            ' order of the children.
                            nParent.Nodes.RemoveAt(nNode.Index)
                            nParent.InsertChild(iNextChildIndex, nNode)
                        End If
                    End If

                    iNextChildIndex += 1
                Next

                Me.proCleanNode(nParent, dtUltimoAggiornamento, iTotPreviousNodes)

                Return nParent.Nodes
            Else
                ' No rows, including a cancelled DataSyncing, clears the level: every child
                ' stamped before this moment, except NodeComponenti nodes, goes to Trash.
                Me.proCleanNode(nParent)

                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Overload used when no rows came back: it takes Now as the cut-off and all current
        ''' children as candidates.
        ''' </summary>
        Protected Overridable Function proCleanNode(nParent As BaseNode) As Integer
            Return proCleanNode(nParent, Now(), nParent.Nodes.Count)
        End Function

        ''' <summary>
        ''' Moves to Trash every child of nParent whose UltimoAggiornamento is earlier than
        ''' dtUltimoAggiornamento, and returns how many were moved. iTotPreviousNodes only gates the
        ''' scan and sizes the list: a value of 0 or less returns 0 without looking at the children.
        ''' </summary>
        Protected Overridable Function proCleanNode(nParent As BaseNode, dtUltimoAggiornamento As Date, iTotPreviousNodes As Integer) As Integer
            Dim iTotaleParentiRimossi As Integer = 0

            If iTotPreviousNodes > 0 Then
                ' Collecting first and moving afterwards keeps the moves to Trash out of the
                ' enumeration of nParent.Nodes.
                Dim lstLocalTrash As List(Of BaseNode) = New Generic.List(Of BaseNode)(iTotPreviousNodes)

                'Inserisce in Lista i Padri da Rimuovere
                For Each nNode As BaseNode In nParent.Nodes
                    'Il nodo non va considerato obsoleto quindi da rimuovere se:
                    ' - è un nodo parziale COMPONENTI (non mappato nel DB come da borsa CUSTOM)
                    If Not TypeOf (nNode) Is NodeComponenti AndAlso Date.Compare(nNode.UltimoAggiornamento, dtUltimoAggiornamento) < 0 Then
                        'll Padre non è stato aggiornato: SI può RIMUOVERE
                        lstLocalTrash.Add(nNode)
                    End If
                Next

                'Rimuove i Padri non Aggiornati
                For Each nParentToClean As BaseNode In lstLocalTrash
                    ' Each stale node is passed to the shared Trash node through AddChild, and the
                    ' returned count is the number of nodes passed.
                    Me.Trash.AddChild(nParentToClean)
                    iTotaleParentiRimossi += 1
                Next

                Return iTotaleParentiRimossi
            End If

            Return 0
        End Function

#End Region

#End Region

#Region "IsLeaf (ITreeModel Interface)"

        ''' <summary>
        ''' Unlike GetChildren, an unknown path is an error here: it throws an ArgumentException
        ''' whose message is the parameter name.
        ''' </summary>
        Public Function IsLeaf(treePath As TreePath) As Boolean Implements ITreeModel.IsLeaf
            Dim boValue As Boolean

            Dim nNode As BaseNode = FindNode(treePath)
            If nNode IsNot Nothing Then
                boValue = nNode.IsLeaf
            Else
                Throw New ArgumentException("treePath")
            End If

            Return boValue
        End Function

#End Region

#Region " EventArgs "

        ''' <summary>
        ''' Created on first read. Subscribing to any event goes through this property and so
        ''' creates the list, while the On... methods test _events first to avoid that. When the
        ''' list is shared with another model, handlers subscribed on either model are seen by both.
        ''' </summary>
        <Browsable(False)>
        Public ReadOnly Property Events As EventHandlerList Implements ITreeModelEventHelper.Events
            Get
                If _events Is Nothing Then
                    _events = New EventHandlerList
                End If

                Return _events
            End Get
        End Property

        ''' <summary>
        ''' Only stored here; GetChildren sets it on the parent node's model around a load and puts
        ''' the old value back afterwards.
        ''' </summary>
        <DefaultValue(False), Browsable(False)>
        Public Property SuspendEvents As Boolean Implements ITreeModelEventHelper.SuspendEvents
            Get
                Return boSuspendEvents
            End Get
            Set(value As Boolean)
                boSuspendEvents = value
            End Set
        End Property

#Region "OnDataLoading/DataLoading"

        ''' <summary>
        ''' Raises DataLoading with args built for nNode, or parameterless args when nNode is
        ''' Nothing, and returns the reader a handler put in them. No handler or a Cancel gives
        ''' Nothing, which proLoadChildren treats as nothing to load.
        ''' </summary>
        Friend Function OnDataLoading(nNode As BaseNode) As DbDataReader Implements ITreeModelEventHelper.OnDataLoading
            If _events IsNot Nothing AndAlso Events(EVENT_LOAD) IsNot Nothing Then
                Dim evnData As BaseTreeModelDataLoadingCancelEventArgs = If(nNode Is Nothing, New BaseTreeModelDataLoadingCancelEventArgs(), New BaseTreeModelDataLoadingCancelEventArgs(nNode))
                RaiseEvent DataLoading(Me, evnData)

                If evnData.Cancel Then
                    Return Nothing
                Else
                    Return evnData.DataReader
                End If
            End If

            Return Nothing
        End Function

        ''' <summary>
        ''' Handlers are kept in the list under EVENT_LOAD. Adding combines with any existing
        ''' delegate; removing the last handler stores Nothing, which is how ProcessChildren and
        ''' OnDataLoading detect that no handler is present.
        ''' </summary>
        Public Custom Event DataLoading As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataLoadingCancelEventArgs) Implements ITreeModelEventHelper.DataLoading
            AddHandler(value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataLoadingCancelEventArgs))
                Dim handler = DirectCast(Me.Events(EVENT_LOAD), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataLoadingCancelEventArgs))
                If handler Is Nothing Then
                    Me.Events.AddHandler(EVENT_LOAD, value)
                Else
                    Me.Events(EVENT_LOAD) = [Delegate].Combine(handler, value)
                End If
            End AddHandler
            RemoveHandler(value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataLoadingCancelEventArgs))
                Dim handler = DirectCast(Me.Events(EVENT_LOAD), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataLoadingCancelEventArgs))
                If handler Is Nothing Then
                    Me.Events.RemoveHandler(EVENT_LOAD, value)
                Else
                    Me.Events(EVENT_LOAD) = [Delegate].Remove(handler, value)
                End If
            End RemoveHandler
            RaiseEvent(sender As ITreeModel, e As BaseTreeModelDataLoadingCancelEventArgs)
                ' With several handlers, all of them run in subscription order on the same args,
                ' so the last one to set the reader or Cancel decides the result.
                Dim handler = DirectCast(Me.Events(EVENT_LOAD), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataLoadingCancelEventArgs))
                If handler IsNot Nothing Then
                    handler(sender, e)
                End If
            End RaiseEvent
        End Event

#End Region

#Region "OnDataSyncing/DataSyncing"

        ''' <summary>
        ''' Same pattern as OnDataLoading for DataSyncing, returning the SourceRows a handler
        ''' supplied. Nothing, from no handler or from Cancel, makes proSyncChildren clear the
        ''' level.
        ''' </summary>
        Friend Function OnDataSyncing(nNode As BaseNode) As DataRow() Implements ITreeModelEventHelper.OnDataSyncing
            If _events IsNot Nothing AndAlso Events(EVENT_SYNC) IsNot Nothing Then
                Dim evnData As BaseTreeModelDataSyncingCancelEventArgs = If(nNode Is Nothing, New BaseTreeModelDataSyncingCancelEventArgs(), New BaseTreeModelDataSyncingCancelEventArgs(nNode))
                RaiseEvent DataSyncing(Me, evnData)

                If evnData.Cancel Then
                    Return Nothing
                Else
                    Return evnData.SourceRows
                End If
            End If

            Return Nothing
        End Function

        ''' <summary>
        ''' Same storage scheme as DataLoading, under EVENT_SYNC; ProcessChildren compares delegates
        ''' against this stored value.
        ''' </summary>
        Public Custom Event DataSyncing As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs) Implements ITreeModelEventHelper.DataSyncing
            AddHandler(value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs))
                Dim handler = DirectCast(Me.Events(EVENT_SYNC), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs))
                If handler Is Nothing Then
                    Me.Events.AddHandler(EVENT_SYNC, value)
                Else
                    Me.Events(EVENT_SYNC) = [Delegate].Combine(handler, value)
                End If
            End AddHandler
            RemoveHandler(value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs))
                Dim handler = DirectCast(Me.Events(EVENT_SYNC), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs))
                If handler Is Nothing Then
                    Me.Events.RemoveHandler(EVENT_SYNC, value)
                Else
                    Me.Events(EVENT_SYNC) = [Delegate].Remove(handler, value)
                End If
            End RemoveHandler
            RaiseEvent(sender As ITreeModel, e As BaseTreeModelDataSyncingCancelEventArgs)
                Dim handler = DirectCast(Me.Events(EVENT_SYNC), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs))
                If handler IsNot Nothing Then
                    handler(sender, e)
                End If
            End RaiseEvent
        End Event

#End Region

#Region "OnCheckStateGetting/CheckState"

        ''' <summary>
        ''' Returns the args after the handlers ran, so the caller reads the check state they set.
        ''' No handler and Cancel both give Nothing, and the caller cannot tell the two cases apart.
        ''' </summary>
        Friend Function OnCheckStateGetting(nNode As BaseNode) As BaseTreeModelDataCheckStateCancelEventArgs Implements ITreeModelEventHelper.OnCheckStateGetting
            Dim evnData As BaseTreeModelDataCheckStateCancelEventArgs = Nothing

            If _events IsNot Nothing AndAlso Events("CheckStateGetting") IsNot Nothing Then
                evnData = New BaseTreeModelDataCheckStateCancelEventArgs(nNode)
                RaiseEvent CheckStateGetting(Me, evnData)

                If evnData.Cancel Then
                    Return Nothing
                Else
                    Return evnData
                End If
            Else
                Return evnData
            End If
        End Function

        ''' <summary>
        ''' Stored under the literal key CheckStateGetting in the same, possibly shared, list.
        ''' </summary>
        Public Custom Event CheckStateGetting As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs) Implements ITreeModelEventHelper.CheckStateGetting
            AddHandler(value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
                Dim handler = DirectCast(Me.Events("CheckStateGetting"), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
                If handler Is Nothing Then
                    Me.Events.AddHandler("CheckStateGetting", value)
                Else
                    Me.Events("CheckStateGetting") = [Delegate].Combine(handler, value)
                End If
            End AddHandler
            RemoveHandler(value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
                Dim handler = DirectCast(Me.Events("CheckStateGetting"), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
                If handler Is Nothing Then
                    Me.Events.RemoveHandler("CheckStateGetting", value)
                Else
                    Me.Events("CheckStateGetting") = [Delegate].Remove(handler, value)
                End If
            End RemoveHandler
            RaiseEvent(sender As ITreeModel, e As BaseTreeModelDataCheckStateCancelEventArgs)
                Dim handler = DirectCast(Me.Events("CheckStateGetting"), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
                If handler IsNot Nothing Then
                    handler(sender, e)
                End If
            End RaiseEvent
        End Event

#End Region

#Region "OnCheckStatePutting/CheckState"

        ''' <summary>
        ''' Asks the handlers whether nNode may take iNewCheckValue. The answer is True unless a
        ''' handler sets Cancel, and also True when no handler exists.
        ''' </summary>
        Friend Function OnCheckStatePutting(nNode As BaseNode, iNewCheckValue As System.Windows.Forms.CheckState) As Boolean Implements ITreeModelEventHelper.OnCheckStatePutting
            Dim boValue As Boolean = True

            If _events IsNot Nothing AndAlso Events("CheckStatePutting") IsNot Nothing Then
                Dim evnData As New BaseTreeModelDataCheckStateCancelEventArgs(nNode)
                evnData.CheckState = iNewCheckValue

                RaiseEvent CheckStatePutting(Me, evnData)

                boValue = Not evnData.Cancel
            End If

            Return boValue
        End Function

        ''' <summary>
        ''' Stored under the literal key CheckStatePutting, with the same combine and remove scheme
        ''' as the other events.
        ''' </summary>
        Public Custom Event CheckStatePutting As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs) Implements ITreeModelEventHelper.CheckStatePutting
            AddHandler(value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
                Dim handler = DirectCast(Me.Events("CheckStatePutting"), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
                If handler Is Nothing Then
                    Me.Events.AddHandler("CheckStatePutting", value)
                Else
                    Me.Events("CheckStatePutting") = [Delegate].Combine(handler, value)
                End If
            End AddHandler
            RemoveHandler(value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
                Dim handler = DirectCast(Me.Events("CheckStatePutting"), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
                If handler Is Nothing Then
                    Me.Events.RemoveHandler("CheckStatePutting", value)
                Else
                    Me.Events("CheckStatePutting") = [Delegate].Remove(handler, value)
                End If
            End RemoveHandler
            RaiseEvent(sender As ITreeModel, e As BaseTreeModelDataCheckStateCancelEventArgs)
                Dim handler = DirectCast(Me.Events("CheckStatePutting"), BaseTreeModelCancelEventHandler(Of BaseTreeModelDataCheckStateCancelEventArgs))
                If handler IsNot Nothing Then
                    handler(sender, e)
                End If
            End RaiseEvent
        End Event

#End Region

#Region "NodesChanged"

        ''' <summary>
        ''' Raised only when a NodesChanged handler exists; the caller supplies complete args.
        ''' </summary>
        Friend Sub OnNodesChanged(args As TreeModelEventArgs) Implements ITreeModelEventHelper.OnNodesChanged
            If _events IsNot Nothing AndAlso Events("NodesChanged") IsNot Nothing Then
                RaiseEvent NodesChanged(Me, args)
            End If
        End Sub

        ''' <summary>
        ''' Reports one changed node as a change at its index under its parent's path. A node
        ''' without a parent, such as Root, raises nothing, and the parent must lie under Root for
        ''' GetPath to finish.
        ''' </summary>
        Friend Sub OnNodesChanged(nNode As BaseNode) Implements ITreeModelEventHelper.OnNodesChanged
            If _events IsNot Nothing AndAlso Events("NodesChanged") IsNot Nothing Then
                If nNode IsNot Nothing AndAlso nNode.Parent IsNot Nothing Then
                    Dim nParentPath As TreePath = GetPath(nNode.Parent)

                    If nParentPath IsNot Nothing Then
                        Dim evnArgs As TreeModelEventArgs = New TreeModelEventArgs(nParentPath, New Integer() {nNode.Index}, New Object() {nNode})

                        OnNodesChanged(evnArgs)
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' The view subscribes here. Because the list can be shared, the sender a handler receives
        ''' is the model that raised the event, which may not be the model the handler subscribed
        ''' to.
        ''' </summary>
        Public Custom Event NodesChanged As EventHandler(Of TreeModelEventArgs) Implements ITreeModel.NodesChanged
            AddHandler(value As EventHandler(Of TreeModelEventArgs))
                Dim handler = DirectCast(Me.Events("NodesChanged"), EventHandler(Of TreeModelEventArgs))
                If handler Is Nothing Then
                    Me.Events.AddHandler("NodesChanged", value)
                Else
                    Me.Events("NodesChanged") = [Delegate].Combine(handler, value)
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of TreeModelEventArgs))
                Dim handler = DirectCast(Me.Events("NodesChanged"), EventHandler(Of TreeModelEventArgs))
                If handler Is Nothing Then
                    Me.Events.RemoveHandler("NodesChanged", value)
                Else
                    Me.Events("NodesChanged") = [Delegate].Remove(handler, value)
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As TreeModelEventArgs)
                Dim handler = DirectCast(Me.Events("NodesChanged"), EventHandler(Of TreeModelEventArgs))
                If handler IsNot Nothing Then
                    handler(sender, e)
                End If
            End RaiseEvent
        End Event

#End Region

#Region "StructureChanged"

        ''' <summary>
        ''' Raised only when a StructureChanged handler exists; the caller supplies the path args.
        ''' </summary>
        Friend Sub OnStructureChanged(args As TreePathEventArgs) Implements ITreeModelEventHelper.OnStructureChanged
            If _events IsNot Nothing AndAlso Events("StructureChanged") IsNot Nothing Then
                RaiseEvent StructureChanged(Me, args)
            End If
        End Sub

        Public Custom Event StructureChanged As EventHandler(Of TreePathEventArgs) Implements ITreeModel.StructureChanged
            AddHandler(value As EventHandler(Of TreePathEventArgs))
                Dim handler = DirectCast(Me.Events("StructureChanged"), EventHandler(Of TreePathEventArgs))
                If handler Is Nothing Then
                    Me.Events.AddHandler("StructureChanged", value)
                Else
                    Me.Events("StructureChanged") = [Delegate].Combine(handler, value)
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of TreePathEventArgs))
                Dim handler = DirectCast(Me.Events("StructureChanged"), EventHandler(Of TreePathEventArgs))
                If handler Is Nothing Then
                    Me.Events.RemoveHandler("StructureChanged", value)
                Else
                    Me.Events("StructureChanged") = [Delegate].Remove(handler, value)
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As TreePathEventArgs)
                Dim handler = DirectCast(Me.Events("StructureChanged"), EventHandler(Of TreePathEventArgs))
                If handler IsNot Nothing Then
                    handler(sender, e)
                End If
            End RaiseEvent
        End Event

#End Region

#Region "NodesInserted"

        ''' <summary>
        ''' Reports a single inserted node at index under parent's path. The parent must be Root or
        ''' lie under it for GetPath to finish.
        ''' </summary>
        Friend Sub OnNodeInserted(parent As BaseNode, index As Integer, node As BaseNode) Implements ITreeModelEventHelper.OnNodeInserted
            If _events IsNot Nothing AndAlso Events("NodesInserted") IsNot Nothing Then
                Dim evnArgs As TreeModelEventArgs = New TreeModelEventArgs(GetPath(parent), New Integer() {index}, New Object() {node})
                RaiseEvent NodesInserted(Me, evnArgs)
            End If
        End Sub

        Public Custom Event NodesInserted As EventHandler(Of TreeModelEventArgs) Implements ITreeModel.NodesInserted
            AddHandler(value As EventHandler(Of TreeModelEventArgs))
                Dim handler = DirectCast(Me.Events("NodesInserted"), EventHandler(Of TreeModelEventArgs))
                If handler Is Nothing Then
                    Me.Events.AddHandler("NodesInserted", value)
                Else
                    Me.Events("NodesInserted") = [Delegate].Combine(handler, value)
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of TreeModelEventArgs))
                Dim handler = DirectCast(Me.Events("NodesInserted"), EventHandler(Of TreeModelEventArgs))
                If handler Is Nothing Then
                    Me.Events.RemoveHandler("NodesInserted", value)
                Else
                    Me.Events("NodesInserted") = [Delegate].Remove(handler, value)
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As TreeModelEventArgs)
                Dim handler = DirectCast(Me.Events("NodesInserted"), EventHandler(Of TreeModelEventArgs))
                If handler IsNot Nothing Then
                    handler(sender, e)
                End If
            End RaiseEvent
        End Event

#End Region

#Region "NodesRemoved"

        ''' <summary>
        ''' Builds the same single-node args as OnNodeInserted, but for NodesRemoved.
        ''' </summary>
        Friend Sub OnNodeRemoved(parent As BaseNode, index As Integer, node As BaseNode) Implements ITreeModelEventHelper.OnNodeRemoved
            If _events IsNot Nothing AndAlso Events("NodesRemoved") IsNot Nothing Then
                Dim evnArgs As TreeModelEventArgs = New TreeModelEventArgs(GetPath(parent), New Integer() {index}, New Object() {node})
                RaiseEvent NodesRemoved(Me, evnArgs)
            End If
        End Sub

        Public Custom Event NodesRemoved As EventHandler(Of TreeModelEventArgs) Implements ITreeModel.NodesRemoved
            AddHandler(value As EventHandler(Of TreeModelEventArgs))
                Dim handler = DirectCast(Me.Events("NodesRemoved"), EventHandler(Of TreeModelEventArgs))
                If handler Is Nothing Then
                    Me.Events.AddHandler("NodesRemoved", value)
                Else
                    Me.Events("NodesRemoved") = [Delegate].Combine(handler, value)
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of TreeModelEventArgs))
                Dim handler = DirectCast(Me.Events("NodesRemoved"), EventHandler(Of TreeModelEventArgs))
                If handler Is Nothing Then
                    Me.Events.RemoveHandler("NodesRemoved", value)
                Else
                    Me.Events("NodesRemoved") = [Delegate].Remove(handler, value)
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As TreeModelEventArgs)
                Dim handler = DirectCast(Me.Events("NodesRemoved"), EventHandler(Of TreeModelEventArgs))
                If handler IsNot Nothing Then
                    handler(sender, e)
                End If
            End RaiseEvent
        End Event

#End Region

#End Region

#Region "Constructor"

        ''' <summary>
        ''' The root is a new BaseNode for the group name and no list is adopted, so the event list
        ''' is created on the first subscription.
        ''' </summary>
        Public Sub New(sRootGroupNameNEW As String)
            Me.New(New BaseNode(sRootGroupNameNEW), Nothing)
        End Sub

        ''' <summary>
        ''' Adopts the event list of the root's current model when that model is an
        ''' ITreeModelEventHelper, so this model raises its events to the same subscribers.
        ''' </summary>
        Public Sub New(nRootNEW As BaseNode)
            Me.New(nRootNEW, If(nRootNEW IsNot Nothing AndAlso nRootNEW.Model IsNot Nothing AndAlso TypeOf (nRootNEW.Model) Is ITreeModelEventHelper, DirectCast(nRootNEW.Model, ITreeModelEventHelper).Events, Nothing))
        End Sub

        Public Sub New(sRootGroupNameNEW As String, cEventsNEW As EventHandlerList)
            Me.New(New BaseNode(sRootGroupNameNEW), cEventsNEW)
        End Sub

        ''' <summary>
        ''' An explicit list wins; otherwise the root's model's list is adopted; otherwise _events
        ''' stays Nothing. The root's Model is set to this instance only when it is unset, so a root
        ''' already owned by another model keeps that owner, and GetChildren then suspends events on
        ''' that other model.
        ''' </summary>
        Public Sub New(nRootNEW As BaseNode, cEventsNEW As EventHandlerList)
            Me.New()

            _root = nRootNEW

            If cEventsNEW IsNot Nothing Then
                _events = cEventsNEW
            ElseIf _root IsNot Nothing AndAlso _root.Model IsNot Nothing AndAlso TypeOf (_root.Model) Is ITreeModelEventHelper Then
                _events = DirectCast(_root.Model, ITreeModelEventHelper).Events
            End If

            If _root IsNot Nothing AndAlso _root.Model Is Nothing Then
                _root.Model = Me
            End If
        End Sub

        ''' <summary>
        ''' Target of the chained constructor calls; it leaves every field at its initial value.
        ''' </summary>
        Private Sub New()

        End Sub

#End Region
    End Class
End Namespace
