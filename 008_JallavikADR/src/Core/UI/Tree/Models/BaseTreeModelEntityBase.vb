' Fills a tree's child nodes from entities that DataSyncing handlers supply, in a non-generic
' model and in a model generic over a DbContext. For each parent, the model raises the event,
' finds existing children by entity GUID, syncs matched nodes and creates nodes for new entities,
' then hands the parent to proCleanNode with the pass timestamp. Handlers live in an
' EventHandlerList that constructors may take from the root node's existing model, so several
' models can share one set of handlers. The generic model also passes each handler one DbContext,
' made by its factory on the first sync and reused afterwards.
Imports System.ComponentModel
Imports System.Data.Entity

Imports Aga.Controls.Tree
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.ADR.Core.UI.Tree.Events
Imports Jallavik.ADR.Core.UI.Tree.Interfaces

Namespace Core.UI.Tree.Models
    Public Class BaseTreeModelEntityBase
        Inherits AbstractBaseTreeModelEventHelper
        Implements ITreeModelEventHelperEntityBase


#Region " EVENTI "
        Public Custom Event DataSyncing As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs) Implements ITreeModelEventHelperEntityBase.DataSyncing
            AddHandler(value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs))
                ' Handlers are stored under the EVENT_SYNC key, so a second subscriber is combined
                ' with the delegate already stored there rather than added as a separate entry.
                Dim cDelegate As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs) = Me.Events(EVENT_SYNC)
                If (cDelegate Is Nothing) Then
                    Me.Events.AddHandler(EVENT_SYNC, value)
                Else
                    Me.Events(EVENT_SYNC) = [Delegate].Combine(cDelegate, value)
                End If
            End AddHandler

            RemoveHandler(value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs))
                Dim cDelegate As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs) = Me.Events(EVENT_SYNC)
                If (cDelegate Is Nothing) Then
                    Me.Events.RemoveHandler(EVENT_SYNC, value)
                Else
                    Me.Events(EVENT_SYNC) = [Delegate].Remove(cDelegate, value)
                End If
            End RemoveHandler

            RaiseEvent(sender As ITreeModel, e As BaseTreeModelDataSyncingCancelEventArgs)
                Dim cDelegate As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs) = Me.Events(EVENT_SYNC)
                If (cDelegate IsNot Nothing) Then
                    ' All handlers receive the same args object, so a later handler sees and can
                    ' overwrite the Cancel and SourceEntities values set by an earlier one.
                    cDelegate(sender, e)
                End If
            End RaiseEvent
        End Event

        Friend Function OnDataSyncing(nNode As BaseNode) As EntityBase() Implements ITreeModelEventHelperEntityBase.OnDataSyncing
            ' With no handler list or no subscriber, the method returns Nothing, which the caller
            ' treats the same as an empty entity list.
            If _events Is Nothing OrElse Me.Events(EVENT_SYNC) Is Nothing Then Return Nothing

            ' A Nothing node gets args built without a node, so handlers must cope with a missing
            ' parent.
            Dim cArgs As BaseTreeModelDataSyncingCancelEventArgs = If(nNode Is Nothing, New BaseTreeModelDataSyncingCancelEventArgs(), New BaseTreeModelDataSyncingCancelEventArgs(nNode))
            RaiseEvent DataSyncing(Me, cArgs)
            ' The final Cancel value after every handler has run decides the result, and a
            ' cancelled sync returns Nothing, not the entities.
            Return If(cArgs.Cancel, Nothing, cArgs.SourceEntities)
        End Function

        Protected Overrides Function proProcessChildrenInternal(ByRef nParent As BaseNode) As IEnumerable
            Dim cEntityList As EntityBase() = OnDataSyncing(nParent)

            If cEntityList IsNot Nothing AndAlso cEntityList.Length > 0 Then
                Dim iIndex As Integer = 0
                ' Taken once, so every node stamped in this pass shares one exact value that
                ' proCleanNode can compare against.
                Dim dUpdate As Date = Now
                ' Starts at the current child count and drops by one per matched child, leaving
                ' the number of old children that no entity matched.
                Dim iToDelete As Integer = nParent.Nodes.Count

                For Each cEntity As EntityBase In cEntityList
                    Dim guidEntity As Guid = cEntity.GUID
                    ' Matched children stay where they are; only new nodes are placed by position.
                    ' An entity whose GUID repeats in the list finds the node already created or
                    ' synced for its first occurrence.
                    Dim nChild As BaseNode = proFindNodeByGUID(nParent, guidEntity, False)

                    If nChild Is Nothing Then
                        Dim sGroupName As String = nParent.GroupName

                        nChild = Factory.Create(cEntity)
                        nChild.Model = Me   'Forzo modello
                        nChild.UltimoAggiornamento = dUpdate
                        ' iIndex counts entities, not nodes. For example, with children A, B, C
                        ' and entities B, D, B is synced and D is inserted at index 1, giving A,
                        ' D, B, C before cleaning.
                        nParent.InsertChild(iIndex, nChild, True)
                    Else
                        ' Typed nodes go through Sync; any other node falls back to SyncObject
                        ' with the same entity.
                        If TypeOf nChild Is BaseNode(Of EntityBase) Then
                            CType(nChild, BaseNode(Of EntityBase)).Sync(cEntity)
                        Else
                            nChild.SyncObject(cEntity)
                        End If

                        nChild.UltimoAggiornamento = dUpdate
                        iToDelete -= 1
                    End If

                    iIndex += 1
                Next

                'Pulisco
                proCleanNode(nParent, dUpdate, iToDelete)

                ' Continuing the example, iToDelete is 3 - 1 = 2, since A and C keep their older
                ' timestamps and only B was stamped among the old children.
                Return nParent.Nodes
            Else
                'Pulisco
                proCleanNode(nParent)
                Return Nothing
            End If
        End Function
#End Region

        Sub New(sRootGroupNameNEW As String)
            ' A root made from a group name starts with no shared handler list.
            Me.New(New BaseNode(sRootGroupNameNEW), Nothing)
        End Sub

        Sub New(nRootNEW As BaseNode)
            ' When the given root already belongs to an event-helper model, that model's handler
            ' list is reused, so handlers subscribed there also fire for this model.
            Me.New(nRootNEW, If(nRootNEW IsNot Nothing AndAlso nRootNEW.Model IsNot Nothing AndAlso TypeOf nRootNEW.Model Is ITreeModelEventHelper, DirectCast(nRootNEW.Model, ITreeModelEventHelper).Events, Nothing))
        End Sub

        Sub New(sRootGroupNameNEW As String, cEventsNEW As EventHandlerList)
            Me.New(New BaseNode(sRootGroupNameNEW), cEventsNEW)
        End Sub

        Sub New(nRootNEW As BaseNode, cEventsNEW As EventHandlerList)
            MyBase.New(nRootNEW, cEventsNEW)
        End Sub

    End Class

    Public Class BaseTreeModelEntityBase(Of TContext As DbContext)
        Inherits AbstractBaseTreeModelEventHelper
        Implements ITreeModelEventHelperEntityBase(Of TContext)

#Region " EVENTI "
        Public Custom Event DataSyncing As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs(Of TContext)) Implements ITreeModelEventHelperEntityBase(Of TContext).DataSyncing
            AddHandler(value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs(Of TContext)))
                Dim cDelegate As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs(Of TContext)) = Me.Events(EVENT_SYNC)
                If (cDelegate Is Nothing) Then
                    Me.Events.AddHandler(EVENT_SYNC, value)
                Else
                    Me.Events(EVENT_SYNC) = [Delegate].Combine(cDelegate, value)
                End If
            End AddHandler

            RemoveHandler(value As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs(Of TContext)))
                Dim cDelegate As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs(Of TContext)) = Me.Events(EVENT_SYNC)
                If (cDelegate Is Nothing) Then
                    Me.Events.RemoveHandler(EVENT_SYNC, value)
                Else
                    Me.Events(EVENT_SYNC) = [Delegate].Remove(cDelegate, value)
                End If
            End RemoveHandler

            RaiseEvent(sender As ITreeModel, e As BaseTreeModelDataSyncingCancelEventArgs(Of TContext))
                Dim cDelegate As BaseTreeModelCancelEventHandler(Of BaseTreeModelDataSyncingCancelEventArgs(Of TContext)) = Me.Events(EVENT_SYNC)
                If (cDelegate IsNot Nothing) Then
                    cDelegate(sender, e)
                End If
            End RaiseEvent
        End Event

        Friend Function OnDataSyncing(nNode As BaseNode, cContext As TContext) As EntityBase() Implements ITreeModelEventHelperEntityBase(Of TContext).OnDataSyncing
            ' Same rule as the non-generic model: no list or no subscriber yields Nothing and the
            ' node is cleaned.
            If _events Is Nothing OrElse Me.Events(EVENT_SYNC) Is Nothing Then Return Nothing

            ' The context is passed to the args in both branches, including when the node is
            ' Nothing.
            Dim cArgs As BaseTreeModelDataSyncingCancelEventArgs(Of TContext) = If(nNode Is Nothing, New BaseTreeModelDataSyncingCancelEventArgs(Of TContext)(cContext), New BaseTreeModelDataSyncingCancelEventArgs(Of TContext)(nNode, cContext))
            RaiseEvent DataSyncing(Me, cArgs)
            Return If(cArgs.Cancel, Nothing, cArgs.SourceEntities)
        End Function


#End Region

        Protected cDbContextFactory As DbContextFactory(Of TContext)
        ''' <summary>
        ''' Created lazily by the first sync and then kept for the model's lifetime; it stays
        ''' Nothing if no factory was set.
        ''' </summary>
        Private cSyncContext As TContext = Nothing

        ''' <summary>
        ''' The same sync as the non-generic model: the handlers read the entities from one context of the factory,
        ''' which the model keeps for the nodes' entities.
        ''' </summary>
        Protected Overrides Function proProcessChildrenInternal(ByRef nParent As BaseNode) As IEnumerable
            ' Made only once; replacing the factory later does not replace a context that already
            ' exists.
            If cSyncContext Is Nothing AndAlso cDbContextFactory IsNot Nothing Then cSyncContext = cDbContextFactory.Create()
            Dim cEntityList As EntityBase() = OnDataSyncing(nParent, cSyncContext)

            If cEntityList Is Nothing OrElse cEntityList.Length = 0 Then
                proCleanNode(nParent)
                Return Nothing
            End If

            Dim iIndex As Integer = 0
            Dim dUpdate As Date = Now
            Dim iToDelete As Integer = nParent.Nodes.Count
            For Each cEntity As EntityBase In cEntityList
                Dim nChild As BaseNode = proFindNodeByGUID(nParent, cEntity.GUID, False)
                If nChild Is Nothing Then
                    nChild = Factory.Create(cEntity)
                    nChild.Model = Me
                    nChild.UltimoAggiornamento = dUpdate
                    nParent.InsertChild(iIndex, nChild, True)
                Else
                    If TypeOf nChild Is BaseNode(Of EntityBase) Then
                        CType(nChild, BaseNode(Of EntityBase)).Sync(cEntity)
                    Else
                        nChild.SyncObject(cEntity)
                    End If
                    nChild.UltimoAggiornamento = dUpdate
                    iToDelete -= 1
                End If
                iIndex += 1
            Next
            ' The count and timestamp follow the same rules as the non-generic model: matched old
            ' children are stamped and subtracted, new ones are stamped and inserted.
            proCleanNode(nParent, dUpdate, iToDelete)
            Return nParent.Nodes
        End Function


#Region " PROPRIETA' "
        ''' <summary>
        ''' The setter is protected, so only derived models can swap the factory, and the swap
        ''' affects only a context not yet created.
        ''' </summary>
        Public Overridable Property DbContextFactory As DbContextFactory(Of TContext)
            Get
                Return cDbContextFactory
            End Get
            Protected Set
                cDbContextFactory = Value
            End Set
        End Property
#End Region

        Sub New(cDbContextFactoryNEW As DbContextFactory(Of TContext), sRootGroupNameNEW As String)
            Me.New(cDbContextFactoryNEW, New BaseNode(sRootGroupNameNEW), Nothing)
        End Sub

        Sub New(cDbContextFactoryNEW As DbContextFactory(Of TContext), nRootNEW As BaseNode)
            ' Shares the handler list of the root's existing event-helper model, as in the
            ' non-generic constructor.
            Me.New(cDbContextFactoryNEW, nRootNEW, If(nRootNEW IsNot Nothing AndAlso nRootNEW.Model IsNot Nothing AndAlso TypeOf nRootNEW.Model Is ITreeModelEventHelper, DirectCast(nRootNEW.Model, ITreeModelEventHelper).Events, Nothing))
        End Sub

        Sub New(cDbContextFactoryNEW As DbContextFactory(Of TContext), sRootGroupNameNEW As String, cEventsNEW As EventHandlerList)
            Me.New(cDbContextFactoryNEW, New BaseNode(sRootGroupNameNEW), cEventsNEW)
        End Sub

        Sub New(cDbContextFactoryNEW As DbContextFactory(Of TContext), nRootNEW As BaseNode, cEventsNEW As EventHandlerList)
            MyBase.New(nRootNEW, cEventsNEW)

            ' Assigned after the base constructor runs, so anything the base does during
            ' construction sees no factory yet.
            cDbContextFactory = cDbContextFactoryNEW
        End Sub

    End Class

End Namespace
