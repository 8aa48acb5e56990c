Imports System.ComponentModel

''' <summary>
''' It defines the properties required by the implementing class to receive the events from
''' the DataObjectFactory.
''' </summary>
Public Interface IFactoryConsumer

    ''' <summary>
    ''' The configuration name of the factory from which the Query and export definitions will be taken.
    ''' </summary>
    ReadOnly Property FactoryConfiguration() As String

    ''' <summary>
    ''' In the case of DataMembers based DataGrid, this property is used to identify the child table
    ''' for which the import definitions will be retrived.
    ''' </summary>
    Property DataMemberChildTable() As String
    ''' <summary>
    ''' Read-only, unlike DataMemberChildTable, so it cannot be reassigned through this
    ''' interface.
    ''' </summary>
    ReadOnly Property DataMemberTable() As String

    ''' <summary>
    ''' The internal data table which is the target of the MSK.
    ''' </summary>
    ReadOnly Property FactoryDataPath() As String

End Interface

''' <summary>
''' Interface which define all the state related one needs to manage during the lifetime of a 
''' FactoryConsumer module.
''' Basically a FactoryConsumer is a UserControl built or extended from the base class FactoryConsumer or FactoryPanel.
''' </summary>
Public Interface IFactoryConsumerState


    ReadOnly Property IsDel() As Boolean
    ''' <summary>
    ''' True if the user control has been initialized for the firsttime.
    ''' </summary>
    Property IsInit() As Boolean
    ''' <summary>
    ''' True if the FactoryConsumer is already bound to a FactoryDataSet.
    ''' </summary>
    Property IsBound() As Boolean
    ''' <summary>
    ''' True if the FactoryConsumer contains modified data.
    ''' </summary>
    ReadOnly Property isModi() As Boolean
    ''' <summary>
    ''' Set the functional delegate to the single internal call MSK.ProcessControls
    ''' </summary>
    WriteOnly Property IsModiChangedDelegate() As EventHandler(Of EventArgs)
    ''' <summary>
    ''' The FactoryConsumer has been created and used one time, at least, in the lifetime of the program.
    ''' </summary>
    Property isNew() As Boolean
    Property isSync() As Boolean


    ''' <summary>
    ''' Notify the need to initialize the External and Related elements, e.g. the People module and its datasets
    ''' </summary>
    Event eInitExternal As EventHandler(Of CancelEventArgs)

    ''' <summary>
    ''' Notify the possibility to refuse the NewItemn operation depending from external or related state
    ''' changes, e.g. a Uploading instance running.
    ''' </summary>
    Event eBeforeNewItem As EventHandler(Of CancelEventArgs)
    ''' <summary>
    ''' The Before events take CancelEventArgs, so a handler that sets Cancel can refuse the
    ''' operation, as described for eBeforeNewItem.
    ''' </summary>
    Event eBeforeSync As EventHandler(Of CancelEventArgs)
    Event eBeforeUpdate As EventHandler(Of CancelEventArgs)
    ''' <summary>
    ''' These operation events carry FactoryConsumerOperationEventArgs. Only Sync and UpdateItem
    ''' raise one, because there is no matching event for NewItem.
    ''' </summary>
    Event eSync As EventHandler(Of FactoryConsumerOperationEventArgs)
    Event eUpdate As EventHandler(Of FactoryConsumerOperationEventArgs)
    ''' <summary>
    ''' Each After event carries FactoryConsumerCancelEventArgs.
    ''' </summary>
    Event eAfterNewItem As EventHandler(Of FactoryConsumerCancelEventArgs)
    Event eAfterSync As EventHandler(Of FactoryConsumerCancelEventArgs)
    Event eAfterUpdate As EventHandler(Of FactoryConsumerCancelEventArgs)


    Function proInit() As Boolean
    Function proBindControls() As Boolean
    ''' <summary>
    ''' NewItem, Sync and UpdateItem each have a matching Before and After event above. All
    ''' three report their outcome as a Boolean.
    ''' </summary>
    Function NewItem() As Boolean
    Function Sync() As Boolean
    Function UpdateItem() As Boolean

End Interface
