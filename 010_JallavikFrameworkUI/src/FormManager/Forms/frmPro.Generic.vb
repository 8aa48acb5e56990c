Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.UI.FormManager.Forms
Imports System.Data
Imports System.Data.Entity
Imports System.Data.Entity.Core.Objects
Imports System.Data.Entity.Infrastructure
Imports System.Data.SqlClient
Imports System.Linq.Expressions
Imports System.ComponentModel

Namespace FormManager.Forms
    ''' <summary>
    ''' Description: Light PRO Form
    ''' </summary>
    Public Class frmPro(Of TEntityBase As EntityBase, TContext As DbContext)
        Inherits frmPro
        Implements IDataCRUDEvents(Of TEntityBase)
        Implements IDataCRUDProperties(Of TEntityBase, TContext)

#Region "Events"

        ''' <summary>
        ''' Used to Raise an After NewItem Event
        ''' </summary>
        ''' <param name="item">The item created and after egar and lazy loading have been initiated</param>
        ''' <returns>
        ''' If true sync will be set at true else false.  False should only be if this event was canceled, in turn the standard normal updating will
        ''' be done by the toolstripbuttons and/or it is up to the developer to set isSync to true.
        ''' </returns>
        ''' <remarks>
        ''' If false Sync will be set at true else false.  False should only be if this event was canceled, in turn the standard normal updating will
        ''' be done by the toolstripbuttons and/or it is up to the developer to set isSync to true.
        ''' </remarks>
        Protected Overridable Function OnAfterNewItem(item As TEntityBase) As Boolean Implements IDataCRUDEvents(Of TEntityBase).OnAfterNewItem
            Dim boNewValue As Boolean
            ' Handlers are kept in the form's Events list. With none registered, no arguments are
            ' built and the result is True, so a new item counts as synchronized by default.
            If Events("eAfterNewItem") IsNot Nothing Then
                Dim e As CancelEventArgs(Of TEntityBase) = New CancelEventArgs(Of TEntityBase)(item)
                RaiseEvent eAfterNewItem(Me, e)
                ' Every handler runs in turn on the same arguments. The result follows the Cancel
                ' value left by the last one, so a later handler can undo an earlier cancel.
                boNewValue = Not e.Cancel
            Else
                boNewValue = True
            End If
            Return boNewValue
        End Function

        ''' <summary>
        ''' If true sync will be set at true else false.  False should only be if this event was canceled, in turn the standard normal updating will
        ''' be done by the toolstripbuttons and/or it is up to the developer to set isSync to true.
        ''' </summary>
        ''' <remarks>
        ''' The after newitem event will only be raised by the Toolstrip New button or NewItem method.
        ''' </remarks>
        Public Custom Event eAfterNewItem As EventHandler(Of CancelEventArgs(Of TEntityBase)) Implements IDataCRUDEvents(Of TEntityBase).eAfterNewItem
            AddHandler(value As EventHandler(Of CancelEventArgs(Of TEntityBase)))
                ' Events.AddHandler already combines with an existing entry, so both branches
                ' store the same chain.
                Dim p_Handler As EventHandler(Of CancelEventArgs(Of TEntityBase)) = DirectCast(Events("eAfterNewItem"), EventHandler(Of CancelEventArgs(Of TEntityBase)))
                If p_Handler Is Nothing Then
                    Events.AddHandler("eAfterNewItem", value)
                Else
                    Events("eAfterNewItem") = [Delegate].Combine(p_Handler, value)
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of CancelEventArgs(Of TEntityBase)))
                Dim p_Handler As EventHandler(Of CancelEventArgs(Of TEntityBase)) = DirectCast(Events("eAfterNewItem"), EventHandler(Of CancelEventArgs(Of TEntityBase)))
                If p_Handler Is Nothing Then
                    Events.RemoveHandler("eAfterNewItem", value)
                Else
                    ' Removing the last handler leaves Nothing under the key, so OnAfterNewItem
                    ' again sees no handler and returns True.
                    Events("eAfterNewItem") = [Delegate].Remove(p_Handler, value)
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As CancelEventArgs(Of TEntityBase))
                ' The chain is read when the event is raised, so handlers added or removed inside
                ' a handler take effect from the next raise. An exception from a handler
                ' propagates to the caller and skips the handlers after it.
                Dim p_Handler As EventHandler(Of CancelEventArgs(Of TEntityBase)) = DirectCast(Events("eAfterNewItem"), EventHandler(Of CancelEventArgs(Of TEntityBase)))
                If p_Handler IsNot Nothing Then
                    p_Handler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Used to Raise an After Sync Event
        ''' </summary>
        ''' <param name="item">The item synchronized and after egar and lazy loading have been initiated</param>
        ''' <returns>
        ''' If true sync will be set at true else false.  False should only be if this event was canceled, in turn the standard normal updating will
        ''' be done by the toolstripbuttons and/or it is up to the developer to set isSync to true.
        ''' </returns>
        Protected Overridable Function OnAfterSync(item As TEntityBase) As Boolean Implements IDataCRUDEvents(Of TEntityBase).OnAfterSync
            Dim boNewValue As Boolean
            ' This follows the same rule as OnAfterNewItem: with no handler the result is True,
            ' and otherwise it is the final Cancel value negated.
            If Events("eAfterSync") IsNot Nothing Then
                Dim e As CancelEventArgs(Of TEntityBase) = New CancelEventArgs(Of TEntityBase)(item)
                RaiseEvent eAfterSync(Me, e)
                boNewValue = Not e.Cancel
            Else
                boNewValue = True
            End If
            Return boNewValue
        End Function

        ''' <summary>
        ''' If true sync will be set at true else false.  False should only be if this event was canceled, in turn the standard normal updating will
        ''' be done by the toolstripbuttons and/or it is up to the developer to set isSync to true.
        ''' </summary>
        ''' <remarks>
        ''' The sync event will only be raised by the Toolstrip Locate button or sync method.
        ''' </remarks>
        Public Custom Event eAfterSync As EventHandler(Of CancelEventArgs(Of TEntityBase)) Implements IDataCRUDEvents(Of TEntityBase).eAfterSync
            AddHandler(value As EventHandler(Of CancelEventArgs(Of TEntityBase)))
                ' This uses the same Events-list pattern as eAfterNewItem, under its own key
                ' "eAfterSync".
                Dim p_Handler As EventHandler(Of CancelEventArgs(Of TEntityBase)) = DirectCast(Events("eAfterSync"), EventHandler(Of CancelEventArgs(Of TEntityBase)))
                If p_Handler Is Nothing Then
                    Events.AddHandler("eAfterSync", value)
                Else
                    Events("eAfterSync") = [Delegate].Combine(p_Handler, value)
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of CancelEventArgs(Of TEntityBase)))
                Dim p_Handler As EventHandler(Of CancelEventArgs(Of TEntityBase)) = DirectCast(Events("eAfterSync"), EventHandler(Of CancelEventArgs(Of TEntityBase)))
                If p_Handler Is Nothing Then
                    Events.RemoveHandler("eAfterSync", value)
                Else
                    Events("eAfterSync") = [Delegate].Remove(p_Handler, value)
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As CancelEventArgs(Of TEntityBase))
                Dim p_Handler As EventHandler(Of CancelEventArgs(Of TEntityBase)) = DirectCast(Events("eAfterSync"), EventHandler(Of CancelEventArgs(Of TEntityBase)))
                If p_Handler IsNot Nothing Then
                    p_Handler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Used to Raise an After Update Event
        ''' </summary>
        ''' <param name="item">The synchronized item is first save changes and after egar and lazy loading have been initiated</param>
        ''' <returns>
        ''' If true sync will be set at true else false.  False should only be if this event was canceled, in turn the standard normal updating will
        ''' be done by the toolstripbuttons and/or it is up to the developer to set isSync to true.
        ''' </returns>
        Protected Overridable Function OnAfterUpdate(item As TEntityBase) As Boolean Implements IDataCRUDEvents(Of TEntityBase).OnAfterUpdate
            Dim boNewValue As Boolean
            ' OnAfterUpdate runs only after UpdateItem's base step succeeds, so handlers see a
            ' record whose changes are already saved.
            If Events("eAfterUpdate") IsNot Nothing Then
                Dim e As CancelEventArgs(Of TEntityBase) = New CancelEventArgs(Of TEntityBase)(item)
                RaiseEvent eAfterUpdate(Me, e)
                boNewValue = Not e.Cancel
            Else
                boNewValue = True
            End If
            Return boNewValue
        End Function

        ''' <summary>
        ''' If true sync will be set at true else false.  False should only be if this event was canceled, in turn the standard normal updating will
        ''' be done by the toolstripbuttons and/or it is up to the developer to set isSync to true.
        ''' </summary>
        ''' <remarks>
        ''' The update event will only be raised by the Toolstrip Update button or UpdateItem method
        ''' after the entity has had saved changes it will then call the event.
        ''' </remarks>
        Public Custom Event eAfterUpdate As EventHandler(Of CancelEventArgs(Of TEntityBase)) Implements IDataCRUDEvents(Of TEntityBase).eAfterUpdate
            AddHandler(value As EventHandler(Of CancelEventArgs(Of TEntityBase)))
                ' This uses the same Events-list pattern as eAfterNewItem, under its own key
                ' "eAfterUpdate".
                Dim p_Handler As EventHandler(Of CancelEventArgs(Of TEntityBase)) = DirectCast(Events("eAfterUpdate"), EventHandler(Of CancelEventArgs(Of TEntityBase)))
                If p_Handler Is Nothing Then
                    Events.AddHandler("eAfterUpdate", value)
                Else
                    Events("eAfterUpdate") = [Delegate].Combine(p_Handler, value)
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of CancelEventArgs(Of TEntityBase)))
                Dim p_Handler As EventHandler(Of CancelEventArgs(Of TEntityBase)) = DirectCast(Events("eAfterUpdate"), EventHandler(Of CancelEventArgs(Of TEntityBase)))
                If p_Handler Is Nothing Then
                    Events.RemoveHandler("eAfterUpdate", value)
                Else
                    Events("eAfterUpdate") = [Delegate].Remove(p_Handler, value)
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As CancelEventArgs(Of TEntityBase))
                Dim p_Handler As EventHandler(Of CancelEventArgs(Of TEntityBase)) = DirectCast(Events("eAfterUpdate"), EventHandler(Of CancelEventArgs(Of TEntityBase)))
                If p_Handler IsNot Nothing Then
                    p_Handler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

#End Region

#Region "Behavior"

        ''' <summary>
        ''' The Connection Key to be used when initializing the Context
        ''' </summary>
        Public Overridable Property ConnectionKey As String Implements IDataCRUDProperties(Of TEntityBase, TContext).ConnectionKey
            Get
                Return sConnectionKey
            End Get
            Protected Set(value As String)
                sConnectionKey = value
            End Set
        End Property

        ''' <summary>
        ''' the context property is to provide randomly accessing to database
        ''' it will be automatically loaded when the PRO entity form loaded if the form is a single instance one
        ''' the form designer will let the property browsable to design to set the context as Form property Context
        ''' </summary>
        ''' <value>The context.</value>
        ''' <remarks>
        ''' the advantage of new the data context on a entity level is to keep the data context is only in one entity per
        ''' form.  this is a alternative way to solve the multiple update crashing problem.
        ''' when click new item button, ctx will be cleanup, also a new data context will be created.
        ''' and by clicking new item button user can manually clear the Context and Current (Instance Entity) by themselves.
        ''' </remarks>
        Public Overridable Property Context As TContext Implements IDataCRUDProperties(Of TEntityBase, TContext).Context
            Get
                If cContext Is Nothing Then
                    ' The context is created lazily from the connection registered under
                    ' ConnectionKey, so the key must be set before the first read. Changing the
                    ' key later does not replace a context that already exists. A context created
                    ' here is owned by the form and is disposed with it.
                    cContext = DirectCast(BaseApp.Current.ConnectionMan(ConnectionKey).DbContextFactory.Create(), TContext)
                    MustDisposeContext = True
                End If
                Return cContext
            End Get
            Protected Set(value As TContext)
                ' Assigning the same instance does nothing, so the context in use is never
                ' disposed by being set again.
                If cContext IsNot value Then
                    ' Only a context this form created is disposed. A context handed in from
                    ' outside is left to its owner, and after the swap the new value is not owned.
                    ' Setting Nothing makes the next read create a fresh owned context.
                    If cContext IsNot Nothing AndAlso MustDisposeContext Then
                        cContext.Dispose()
                        MustDisposeContext = False
                    End If
                    cContext = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' This is the property will binding the instance to datasource to Syncfusion dsPRO
        ''' </summary>
        ''' <remarks>
        ''' the reason to add shadow property is to make the base class General
        ''' </remarks>
        Public Overridable Property Current As TEntityBase Implements IDataCRUDProperties(Of TEntityBase, TContext).Current
            Get
                Return cCurrent
            End Get
            Protected Set(value As TEntityBase)
                ' Source is updated together with the field so bound controls always show Current.
                ' Assigning Nothing clears the binding.
                cCurrent = value
                Source.DataSource = value
            End Set
        End Property

#Region "RollBack Evetns"

        ''' <summary>
        ''' Called by the Base.UnDo() is isModi is true before a Rollback is initiated
        ''' </summary>
        ''' <returns>True</returns>
        ''' <remarks>
        ''' If false the undo or cancel is canceled, allowing you to do your otherwise undo.  
        ''' I usually ask the user some other way.
        ''' </remarks>
        Protected Overridable Function OnRollBackingEntity(item As DbEntityEntry) As Boolean
            Dim boNewValue As Boolean
            ' With no handler the rollback of each entry goes ahead. A cancel skips only that one
            ' entry.
            If Events("eRollBackingEntity") IsNot Nothing Then
                Dim e As CancelEventArgs(Of DbEntityEntry) = New CancelEventArgs(Of DbEntityEntry)(item)
                RaiseEvent eRollBackingEntity(Me, e)
                boNewValue = Not e.Cancel
            Else
                boNewValue = True
            End If
            Return boNewValue
        End Function


        ''' <summary>
        ''' Event used when data has been modified and cancel is canceled
        ''' </summary>
        ''' <remarks>
        ''' If true the modified item will be rolled back to original values or deleted.
        '''  </remarks>
        Public Custom Event eRollBackingEntity As EventHandler(Of CancelEventArgs(Of DbEntityEntry))
            AddHandler(value As EventHandler(Of CancelEventArgs(Of DbEntityEntry)))
                ' This uses the same Events-list pattern as eAfterNewItem, under the key
                ' "eRollBackingEntity".
                Dim p_Handler As EventHandler(Of CancelEventArgs(Of DbEntityEntry)) = DirectCast(Events("eRollBackingEntity"), EventHandler(Of CancelEventArgs(Of DbEntityEntry)))
                If p_Handler Is Nothing Then
                    Events.AddHandler("eRollBackingEntity", value)
                Else
                    Events("eRollBackingEntity") = [Delegate].Combine(p_Handler, value)
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of CancelEventArgs(Of DbEntityEntry)))
                Dim p_Handler As EventHandler(Of CancelEventArgs(Of DbEntityEntry)) = DirectCast(Events("eRollBackingEntity"), EventHandler(Of CancelEventArgs(Of DbEntityEntry)))
                If p_Handler Is Nothing Then
                    Events.RemoveHandler("eRollBackingEntity", value)
                Else
                    Events("eRollBackingEntity") = [Delegate].Remove(p_Handler, value)
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As CancelEventArgs(Of DbEntityEntry))
                Dim p_Handler As EventHandler(Of CancelEventArgs(Of DbEntityEntry)) = DirectCast(Events("eRollBackingEntity"), EventHandler(Of CancelEventArgs(Of DbEntityEntry)))
                If p_Handler IsNot Nothing Then
                    p_Handler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

#End Region

#End Region

#Region "Properties"

        <Browsable(False), Localizable(False),
         DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
        Public Overrides Property isModi As Boolean
            Get
                ' The base flag is checked first. Only when it is False is the change tracker
                ' consulted. That read goes through Context, so it can create and own a context as
                ' a side effect.
                Dim p_newValue As Boolean = MyBase.isModi
                If Not p_newValue Then
                    p_newValue = Context.ChangeTracker.HasChanges()
                End If
                Return p_newValue
            End Get
            Protected Set(value As Boolean)
                ' This sets only the base flag. While the context still tracks changes, the getter
                ' keeps returning True after False is assigned.
                MyBase.isModi = value
            End Set
        End Property

        <Browsable(False), Localizable(False),
         DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
        Public Overrides Property Parameters As Events.OpenProFormEventArgs
            Get
                Return MyBase.Parameters
            End Get
            Protected Friend Set(value As Events.OpenProFormEventArgs)
                ' The base keeps the full arguments; the steps below copy only the CRUD members,
                ' and only when the arguments carry them.
                MyBase.Parameters = value
                Dim p_NewParameters As IDataCRUDProperties(Of TEntityBase, TContext)
                If TypeOf value Is IDataCRUDProperties(Of TEntityBase, TContext) Then
                    p_NewParameters = CType(value, IDataCRUDProperties(Of TEntityBase, TContext))
                    ' The key is copied before the context so that a context created lazily later
                    ' uses the caller's connection.
                    ConnectionKey = p_NewParameters.ConnectionKey
                    ' A passed context is taken only while this form owns none. An owned context
                    ' is therefore never dropped here, and the adopted one stays unowned, so the
                    ' caller still disposes it.
                    If p_NewParameters.Context IsNot Nothing And Not MustDisposeContext Then
                        Context = p_NewParameters.Context
                    End If
                    ' A Nothing record in the arguments keeps the current record rather than
                    ' clearing it.
                    If p_NewParameters.Current IsNot Nothing Then
                        Current = p_NewParameters.Current
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets a value indicating whether [must dispose context on dispose].
        ''' </summary>
        ''' <value>
        '''   <c>true</c> if [must dispose context on dispose]; otherwise, <c>false</c>.
        ''' </value>
        Protected Overridable Property MustDisposeContext As Boolean
            Get
                ' This is True only for a context created by the Context getter. It decides
                ' whether the setter and Dispose release the context.
                Return boMustDisposeContext
            End Get
            Set(value As Boolean)
                boMustDisposeContext = value
            End Set
        End Property


#End Region

#Region "Methods"

        ''' <summary>
        ''' Calls the base save changes of the Context.
        ''' </summary>
        ''' <returns>True</returns>
        ''' <remarks>
        ''' Override this if you do not want the standard updating or just call MyBase.OnUpdate to use.
        ''' </remarks>
        Protected Overrides Function OnUpdate() As Boolean
            Dim p_NewValue As Boolean = False
            ' With no record nothing is saved and the result is False. SaveChanges writes every
            ' tracked change in the context, not only Current, and its exceptions propagate to the
            ' caller.
            If Current IsNot Nothing Then
                Context.SaveChanges()
                p_NewValue = True
            End If
            Return p_NewValue
        End Function

        ''' <summary>
        ''' Synchronizes the data context to the bound value.  Then informs all components it is safe to load themselves.
        ''' Then calls the AfterSync set events.
        ''' </summary>
        ''' <returns>The value from the event</returns>
        ''' <remarks>
        ''' It is safe to ignore the return value.  The only time it is false is if the event is canceled.
        ''' </remarks>
        Public Overrides Function NewItem() As Boolean
            ' The base step runs only when no record is loaded. Otherwise the handlers receive the
            ' record already in Current.
            If Current Is Nothing Then
                If MyBase.NewItem Then
                    isSync = OnAfterNewItem(Current)
                End If
            Else
                isSync = OnAfterNewItem(Current)
            End If
            ' Controls are bound only when the step was not cancelled. A cancelling handler leaves
            ' the binding to the screen itself.
            If isSync Then
                proBindControls()
            End If
            Return isSync
        End Function

        ''' <summary>
        ''' Synchronizes the data context to the bound value.  Then informs all components it is safe to load themselves.
        ''' Then calls the AfterSync set events.
        ''' </summary>
        ''' <returns>The value from the event</returns>
        ''' <remarks>
        ''' It is safe to ignore the return value.  The only time it is false is if the event is canceled.
        ''' </remarks>
        Public Overrides Function Sync() As Boolean
            If Current Is Nothing Then
                ' As with NewItem, the base step runs only without a record, and an existing
                ' Current goes straight to the handlers.
                If MyBase.Sync Then
                    isSync = OnAfterSync(Current)
                End If
            Else
                isSync = OnAfterSync(Current)
            End If
            If isSync Then
                proBindControls()
            End If
            Return isSync
        End Function

        ''' <summary>
        ''' Updates the bound value in the Datasource to update the Syncfusion bindings to update the control
        ''' then calls the UpdateItem events.
        ''' </summary>
        ''' <returns>False or if OnAfterUpdate is false its true.  False again only if the event was canceled by the developer</returns>
        ''' <remarks>
        ''' frmPro.OnUpdate makes the call to the context.SavedChanges().  Override this if you want to 
        ''' but you will have to change the error and validation detection.
        ''' </remarks>
        Public Overrides Function UpdateItem() As Boolean
            If MyBase.UpdateItem Then
                ' A cancelling handler leaves the form marked modified even though the changes
                ' were already saved.
                isModi = Not OnAfterUpdate(Current)
            End If
            ' isModi also reads the change tracker, so this is False while the context still holds
            ' unsaved changes, whatever the handlers decided.
            Return Not isModi
        End Function


        ''' <summary>
        ''' Calls Base rollBack
        ''' </summary>
        ''' <returns>If event is canceled the value False or if MyBase is false then False</returns>
        Public Overrides Function RollBack() As Boolean
            Dim boNewValue As Boolean = True
            Try
                ' The base rollback runs first; the context's tracked entries are reset after it.
                boNewValue = MyBase.RollBack()

                ' Find changed entities and reset their values,
                For Each p_DBEntityEntry As DbEntityEntry In Context.ChangeTracker.Entries().Where(
                            Function(x) x.State <> EntityState.Unchanged).ToList()
                    ' An entry whose rollback a handler cancels keeps its changes, so isModi stays
                    ' True afterwards.
                    If OnRollBackingEntity(p_DBEntityEntry) Then
                        Select Case p_DBEntityEntry.State
                            ' Detaching an added entity drops it from the context without any
                            ' database call. A deleted entity marked Unchanged is kept again.
                            Case EntityState.Added : p_DBEntityEntry.State = EntityState.Detached
                            Case EntityState.Deleted : p_DBEntityEntry.State = EntityState.Unchanged
                            Case EntityState.Modified
                                ' Original values are copied back first because marking the entry
                                ' Unchanged on its own keeps the edited values as its new
                                ' baseline.
                                p_DBEntityEntry.CurrentValues.SetValues(p_DBEntityEntry.OriginalValues)
                                p_DBEntityEntry.State = EntityState.Unchanged
                        End Select
                    Else
                        boNewValue = False
                    End If
                Next
            Catch ex As Exception
                ' Errors from the base rollback or from resetting entries are logged, not
                ' rethrown. The loop stops at the first failure, so later entries may stay
                ' changed.
                BaseApp.Current.GlobalLogger.Append(ex)
                boNewValue = False
            End Try

            Return boNewValue
        End Function

        ''' <summary>
        ''' Releases unmanaged and - optionally - managed resources
        ''' </summary>
        ''' <param name="disposing"><c>true</c> to release both managed and unmanaged resources; <c>false</c> to release only unmanaged resources.</param>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            MyBase.Dispose(disposing)
            ' The base is disposed first. The context is released only on an explicit Dispose and
            ' only when the form created it.
            If disposing AndAlso MustDisposeContext AndAlso cContext IsNot Nothing Then
                cContext.Dispose()
            End If
        End Sub

#End Region

#Region "Constructors"

        Protected Sub New()
            MyBase.New()
            ' In design mode the application's connection key is not read, and the key stays
            ' empty.
            If Not BaseApp.DesignMode Then
                sConnectionKey = BaseApp.Current.ConnectionKey
            Else
                sConnectionKey = String.Empty
            End If
            ' No context is created here. The first read of Context creates it, using the key set
            ' above or one supplied later through Parameters.
            cContext = Nothing
            cCurrent = Nothing
            boMustDisposeContext = False
        End Sub

#End Region

#Region "Private Data"

        Private sConnectionKey As String
        Private cContext As TContext
        Private cCurrent As TEntityBase
        Private boMustDisposeContext As Boolean

#End Region

    End Class

End Namespace
