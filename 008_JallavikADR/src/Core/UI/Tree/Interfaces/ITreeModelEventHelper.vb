' Declares the contracts for helpers behind a tree model built from BaseNode objects.
' ITreeModelEventHelper covers structure and state: enumerating children by path or by parent
' node, getting and putting check states, and raising change, insert, remove and structure
' notifications, with an event list and a SuspendEvents switch. The three further interfaces each
' add one data hook, an On… function paired with an event of the same name: entity syncing with or
' without a DbContext, and loading through a DbDataReader.
Imports Aga.Controls.Tree
Imports Jallavik.ADR.Core.UI.Tree

Namespace Core.UI.Tree.Interfaces
  Public Interface ITreeModelEventHelper
#Region "Funzioni per la gestione della struttura (ITreeModel)"
    ''' <summary>
    ''' The two overloads take the same request either as a TreePath from the tree control or
    ''' directly as the parent node.
    ''' </summary>
    Function ProcessChildren(ByVal tPath As TreePath) As IEnumerable
    Function ProcessChildren(ByVal nParent As BaseNode) As IEnumerable
#End Region

#Region "Funzioni per la gestione dei dati (ITreeModel)"
    ''' <summary>
    ''' The getting hook returns the event-arguments object itself, while the putting hook returns
    ''' only a Boolean.
    ''' </summary>
    Function OnCheckStateGetting(ByVal nNode As BaseNode) As Jallavik.ADR.Core.UI.Tree.Events.BaseTreeModelDataCheckStateCancelEventArgs
    Function OnCheckStatePutting(ByVal nNode As BaseNode, ByVal iNewCheckValue As System.Windows.Forms.CheckState) As Boolean

    Sub OnNodesChanged(ByVal args As TreeModelEventArgs)
    Sub OnNodesChanged(ByVal nNode As BaseNode)
    Sub OnStructureChanged(ByVal args As TreePathEventArgs)
    Sub OnNodeInserted(ByVal parent As BaseNode, ByVal index As Integer, ByVal node As BaseNode)
    Sub OnNodeRemoved(ByVal parent As BaseNode, ByVal index As Integer, ByVal node As BaseNode)

    Event CheckStateGetting As Jallavik.ADR.Core.UI.Tree.Events.BaseTreeModelCancelEventHandler(Of Jallavik.ADR.Core.UI.Tree.Events.BaseTreeModelDataCheckStateCancelEventArgs)
    Event CheckStatePutting As Jallavik.ADR.Core.UI.Tree.Events.BaseTreeModelCancelEventHandler(Of Jallavik.ADR.Core.UI.Tree.Events.BaseTreeModelDataCheckStateCancelEventArgs)
    ReadOnly Property Events As System.ComponentModel.EventHandlerList
    Property SuspendEvents As Boolean

#End Region

  End Interface

  Public Interface ITreeModelEventHelperEntityBase

#Region "Funzioni per la gestione dei dati (ITreeModel)"
    Function OnDataSyncing(ByVal nNode As BaseNode) As Jallavik.Framework.Data.Entities.EntityBase()
    Event DataSyncing As Jallavik.ADR.Core.UI.Tree.Events.BaseTreeModelCancelEventHandler(Of Jallavik.ADR.Core.UI.Tree.Events.BaseTreeModelDataSyncingCancelEventArgs)
#End Region

  End Interface

  ''' <summary>
  ''' This is the same syncing hook as the non-generic interface, but the caller supplies the
  ''' context and the event arguments are typed by it.
  ''' </summary>
  Public Interface ITreeModelEventHelperEntityBase(Of TContext As Global.System.Data.Entity.DbContext)

#Region "Funzioni per la gestione dei dati (ITreeModel)"
    Function OnDataSyncing(ByVal nNode As BaseNode, ByVal cContext As TContext) As Jallavik.Framework.Data.Entities.EntityBase()
    Event DataSyncing As Jallavik.ADR.Core.UI.Tree.Events.BaseTreeModelCancelEventHandler(Of Jallavik.ADR.Core.UI.Tree.Events.BaseTreeModelDataSyncingCancelEventArgs(Of TContext))
#End Region

  End Interface

  Public Interface ITreeModelEventHelperDbDataReader

#Region "Funzioni per la gestione dei dati (ITreeModel)"
    Function OnDataLoading(ByVal nNode As BaseNode) As System.Data.Common.DbDataReader
    Event DataLoading As Jallavik.ADR.Core.UI.Tree.Events.BaseTreeModelCancelEventHandler(Of Jallavik.ADR.Core.UI.Tree.Events.BaseTreeModelDataLoadingCancelEventArgs)
#End Region

  End Interface
End Namespace
