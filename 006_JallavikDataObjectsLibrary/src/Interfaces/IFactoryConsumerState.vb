' State contract for a factory consumer. Status flags sit beside Boolean-returning steps for init,
' binding, adding an item, sync and update. Events wrap those steps so handlers can cancel a step
' or inspect what it worked on.
Imports System.ComponentModel
Imports Jallavik.DataObjects.Library.Events

Namespace Interfaces
    Public Interface IFactoryConsumerState

#Region "public events"
        ''' <summary>
        ''' These events use plain CancelEventArgs, so handlers can set Cancel but receive no data.
        ''' </summary>
        Event eInitExternal As EventHandler(Of CancelEventArgs)
        Event eBeforeNewItem As EventHandler(Of CancelEventArgs)
        Event eBeforeSync As EventHandler(Of CancelEventArgs)
        Event eBeforeUpdate As EventHandler(Of CancelEventArgs)
        ''' <summary>
        ''' These events pass the command and the data object in play.
        ''' </summary>
        Event eSync As EventHandler(Of FactoryConsumerOperationEventArgs)
        Event eUpdate As EventHandler(Of FactoryConsumerOperationEventArgs)

        ''' <summary>
        ''' These events can carry the affected row, which may be Nothing when the arguments are
        ''' built without one.
        ''' </summary>
        Event eAfterNewItem As EventHandler(Of FactoryConsumerCancelEventArgs)
        Event eAfterSync As EventHandler(Of FactoryConsumerCancelEventArgs)
        Event eAfterUpdate As EventHandler(Of FactoryConsumerCancelEventArgs)
#End Region
#Region "public properties"

        ReadOnly Property IsDel() As Boolean
        Property IsInit() As Boolean
        Property IsBound() As Boolean

        ReadOnly Property isModi() As Boolean
        ''' <summary>
        ''' Write-only: callers hand in a handler for changes to isModi, and the contract has no
        ''' getter for it.
        ''' </summary>
        WriteOnly Property IsModiChangedDelegate() As EventHandler(Of EventArgs)
        Property isNew() As Boolean
        Property isSync() As Boolean
#End Region

#Region "public functions"

        Function proInit() As Boolean
        Function proBindControls() As Boolean
        Function NewItem() As Boolean
        Function Sync() As Boolean
        Function UpdateItem() As Boolean

#End Region

    End Interface
End Namespace
