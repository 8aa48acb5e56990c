' Provides a generic document form that edits one entity of type TEntityBase through an Entity
' Framework DbContext of type TContext. The context comes either from the opening parameters or,
' on first read, from the application's connection manager under ConnectionKey. MustDisposeContext
' records whether the form created that context, and only then does the form dispose it. NewItem
' and Sync call the base only while Current is empty, then raise a cancelable after-event and
' rebind controls if no handler cancels. RollBack walks the change tracker and reverts each
' pending entry unless an eRollBackingEntity handler cancels it.
Imports Jallavik.Framework.Data.Entities
Imports DC = Jallavik.Framework
Imports System.ComponentModel
Imports System.Data.Entity.Infrastructure
Imports Jallavik.Framework.UI.FormManager.Events
Imports System.Data.Entity

Namespace FormManager.Forms
    ''' <summary>
    ''' Handlers for the three after-events and for eRollBackingEntity live in the component's
    ''' Events list under string keys; each On… method returns True when no handler is attached.
    ''' </summary>
    Public Class frmDoc(Of TEntityBase As EntityBase, TContext As DbContext)
        Inherits frmDoc
        Implements IDataCRUDEvents(Of TEntityBase)
        Implements IDataCRUDProperties(Of TEntityBase, TContext)

#Region "Prop Ovveride"

        <Browsable(False)> _
        <EditorBrowsable(EditorBrowsableState.Never)> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Overrides Property isModi As Boolean
            Get
                ' The form counts as modified when the base flag is set or the tracker holds
                ' pending changes; reading this property reads Context, so it creates a context if
                ' none exists yet.
                Dim boModi = MyBase.isModi
                If Not boModi Then boModi = Context.ChangeTracker.HasChanges
                Return boModi
            End Get
            Protected Set(value As Boolean)
                ' Only the base flag is written; pending tracker changes still make the getter
                ' return True after setting False.
                MyBase.isModi = value
            End Set
        End Property

        <Browsable(False)> _
        <EditorBrowsable(EditorBrowsableState.Never)> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Overrides Property Parameters As OpenDocFormEventArgs
            Get
                Return MyBase.Parameters
            End Get
            Protected Friend Set(value As OpenDocFormEventArgs)
                MyBase.Parameters = value

                ' Only parameter objects that implement the same CRUD properties interface pass a
                ' key, context or entity to the form; other argument types just set the base
                ' value.
                If TypeOf value Is IDataCRUDProperties(Of TEntityBase, TContext) Then
                    Dim args = DirectCast(value, IDataCRUDProperties(Of TEntityBase, TContext))
                    ' The key is copied first so that a context created lazily after this point
                    ' uses the caller's connection.
                    ConnectionKey = args.ConnectionKey
                    ' An external context is adopted only while the form does not own one it
                    ' created itself; an adopted context leaves MustDisposeContext False, so
                    ' Dispose never disposes it.
                    If args.Context IsNot Nothing And Not MustDisposeContext Then
                        Context = args.Context
                    End If
                    ' A null entity in the arguments keeps the current one instead of clearing it.
                    If args.Current IsNot Nothing Then
                        Current = args.Current
                    End If
                End If

            End Set
        End Property

#End Region

#Region "Sync Fields Prop"

        ''' <summary>
        ''' Becomes True when the Context getter creates the context and False when an owned context
        ''' is replaced, marking the instance the form must dispose.
        ''' </summary>
        Private boMustDisposeContext As Boolean
        <Browsable(False)> _
        <EditorBrowsable(EditorBrowsableState.Never)> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Protected Overridable Property MustDisposeContext As Boolean
            Get
                Return boMustDisposeContext
            End Get
            Set(value As Boolean)
                boMustDisposeContext = value
            End Set
        End Property

#End Region

#Region "CRUD"

        ''' <summary>
        ''' SaveChanges
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overrides Function OnUpdate() As Boolean
            ' Without a Current entity nothing is saved and False is returned; exceptions from
            ' SaveChanges are not caught here.
            Dim res As Boolean = False
            If Current IsNot Nothing Then
                Context.SaveChanges()
                res = True
            End If

            Return res
        End Function


        ''' <summary>
        ''' New Item
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function NewItem() As Boolean
            ' With no entity the base method runs first, and the after-event receives whatever
            ' Current holds afterwards; if the base returns False, isSync keeps its previous
            ' value.
            If Current Is Nothing Then
                If MyBase.NewItem Then
                    Me.isSync = OnAfterNewItem(Current)
                End If
            Else
                ' An existing entity is reused without calling the base, so the handlers can
                ' reinitialise it.
                Me.isSync = OnAfterNewItem(Current)
            End If
            ' A cancelled event leaves isSync False, so controls are not rebound.
            If Me.isSync Then
                proBindControls()
            End If
            Return MyBase.isSync
        End Function

        ''' <summary>
        ''' Sync
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function Sync() As Boolean
            ' The same pattern as NewItem: the base loads only when no entity is held, otherwise
            ' eAfterSync runs on the existing one.
            If Current Is Nothing Then
                If MyBase.Sync Then
                    Me.isSync = OnAfterSync(Current)
                End If
            Else
                Me.isSync = OnAfterSync(Current)
            End If
            If Me.isSync Then
                proBindControls()
            End If
            Return MyBase.isSync
        End Function

        ''' <summary>
        ''' Update
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function UpdateItem() As Boolean
            ' When the base update succeeds, a handler that cancels eAfterUpdate sets the base
            ' flag back to modified.
            If MyBase.UpdateItem Then
                Me.isModi = Not OnAfterUpdate(Current)
            End If
            ' This reads the overridden getter, so pending tracker changes also make the result
            ' False, even when no handler cancelled.
            Return Not isModi
        End Function

        ''' <summary>
        ''' RollBack
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function RollBack() As Boolean
            ' The result stays True even when an exception is caught, so callers learn of failures
            ' only through the log.
            Dim res As Boolean = True
            Try
                Call MyBase.RollBack()

                ' Materialising the entries first means that detaching or resetting them in the
                ' loop does not change the sequence being enumerated.
                Dim items = Context.ChangeTracker.Entries().Where(Function(x) x.State <> EntityState.Unchanged).ToList

                For Each item In items

                    ' A cancelled entry keeps its pending state and is still counted by the isModi
                    ' getter.
                    If OnRollBackingEntity(item) = False Then
                        Continue For
                    End If

                    Select Case item.State
                        ' Added entities are detached, so they leave the context without ever
                        ' reaching the database.
                        Case EntityState.Added
                            item.State = EntityState.Detached
                        Case EntityState.Deleted
                            ' Rollback eliminazione
                            item.State = EntityState.Unchanged
                        ' Original values are copied back before the state becomes Unchanged;
                        ' otherwise the edited values would remain as the entity's values.
                        Case EntityState.Modified
                            item.CurrentValues.SetValues(item.OriginalValues)
                            item.State = EntityState.Unchanged
                    End Select
                Next
            Catch ex As Exception
                ' An exception stops the loop, so the entries after the failing one stay pending.
                DC.App.BaseApp.Current.GlobalLogger.Append(ex)
            End Try
            Return res
        End Function

        ''' <summary>
        ''' Evento che scatena dal RollBack (prima o dopo l'azione del roll-back del db)
        ''' </summary>
        ''' <param name="item">Entity che sta per fare roll-back</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overridable Function OnRollBackingEntity(item As DbEntityEntry) As Boolean
            ' With no handler attached the entry is always rolled back.
            If Me.Events("eRollBackingEntity") IsNot Nothing Then
                Dim e As New CancelEventArgs(Of DbEntityEntry)(item)
                RaiseEvent eRollBackingEntity(Me, e)
                Return Not e.Cancel
            Else
                Return Not False
            End If
        End Function

        ''' <summary>
        ''' The delegate is kept in the component's Events list; several handlers are chained with
        ''' Delegate.Combine under one key.
        ''' </summary>
        Public Custom Event eRollBackingEntity As EventHandler(Of CancelEventArgs(Of DbEntityEntry))
            AddHandler(value As EventHandler(Of CancelEventArgs(Of DbEntityEntry)))
                Dim handler = DirectCast(Me.Events("eRollBackingEntity"), EventHandler(Of CancelEventArgs(Of DbEntityEntry)))
                If handler Is Nothing Then
                    Me.Events.AddHandler("eRollBackingEntity", value)
                Else
                    Me.Events("eRollBackingEntity") = DirectCast([Delegate].Combine(handler, value), EventHandler(Of CancelEventArgs(Of DbEntityEntry)))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of CancelEventArgs(Of DbEntityEntry)))
                Dim handler = DirectCast(Me.Events("eRollBackingEntity"), EventHandler(Of CancelEventArgs(Of DbEntityEntry)))
                If handler Is Nothing Then
                    Me.Events.RemoveHandler("eRollBackingEntity", value)
                Else
                    Me.Events("eRollBackingEntity") = DirectCast([Delegate].Remove(handler, value), EventHandler(Of CancelEventArgs(Of DbEntityEntry)))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As CancelEventArgs(Of DbEntityEntry))
                ' All handlers share one event-args object, so the last handler to set Cancel
                ' decides whether the entry is skipped.
                Dim handler = DirectCast(Me.Events("eRollBackingEntity"), EventHandler(Of CancelEventArgs(Of DbEntityEntry)))
                If handler IsNot Nothing Then
                    handler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

#End Region

#Region "Dispose"

        ''' <summary>
        ''' The base is disposed first; the context is disposed only if this form created it, and an
        ''' adopted context is left to its owner.
        ''' </summary>
        Protected Overrides Sub Dispose(disposing As Boolean)
            MyBase.Dispose(disposing)

            ' Rilascio risorse (su override eseguire prima le risorse proprie)
            If disposing Then
                If MustDisposeContext AndAlso cContext IsNot Nothing Then cContext.Dispose()
            End If

        End Sub

#End Region

#Region "Costructors"

        ''' <summary>
        ''' Costructor
        ''' </summary>
        ''' <remarks></remarks>
        Protected Sub New()
            ' In design mode the connection key stays empty and the application's current instance
            ' is not read.
            MyBase.New()

            'inizializza il connectionKey e il contesto
            If Not DC.App.BaseApp.DesignMode Then
                sConnectionKey = DC.App.BaseApp.Current.ConnectionKey
            Else
                sConnectionKey = String.Empty
            End If
            ' The context is not created here; the first read of Context creates it through the
            ' factory.
            cContext = Nothing
            cCurrent = Nothing
            boMustDisposeContext = False

        End Sub

#End Region

#Region "Events"

        ''' <summary>
        ''' After New
        ''' </summary>
        ''' <param name="item"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overridable Function OnAfterNewItem(item As TEntityBase) As Boolean Implements IDataCRUDEvents(Of TEntityBase).OnAfterNewItem
            ' Handlers set Cancel to reject the new item; the returned value becomes isSync in
            ' NewItem.
            If Me.Events("eAfterNewItem") IsNot Nothing Then
                Dim e As New CancelEventArgs(Of TEntityBase)(item)
                RaiseEvent eAfterNewItem(Me, e)
                Return Not e.Cancel
            Else
                Return Not False
            End If
        End Function

        ''' <summary>
        ''' Shadows hides any base member of the same name, so code holding a base-typed reference
        ''' binds to that member rather than to this event.
        ''' </summary>
        Public Shadows Custom Event eAfterNewItem As EventHandler(Of CancelEventArgs(Of TEntityBase)) Implements IDataCRUDEvents(Of TEntityBase).eAfterNewItem
            AddHandler(value As EventHandler(Of CancelEventArgs(Of TEntityBase)))
                Dim handler = DirectCast(Me.Events("eAfterNewItem"), EventHandler(Of CancelEventArgs(Of TEntityBase)))
                If handler Is Nothing Then
                    Me.Events.AddHandler("eAfterNewItem", value)
                Else
                    Me.Events("eAfterNewItem") = DirectCast([Delegate].Combine(handler, value), EventHandler(Of CancelEventArgs(Of TEntityBase)))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of CancelEventArgs(Of TEntityBase)))
                Dim handler = DirectCast(Me.Events("eAfterNewItem"), EventHandler(Of CancelEventArgs(Of TEntityBase)))
                If handler Is Nothing Then
                    Me.Events.RemoveHandler("eAfterNewItem", value)
                Else
                    Me.Events("eAfterNewItem") = DirectCast([Delegate].Remove(handler, value), EventHandler(Of CancelEventArgs(Of TEntityBase)))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As CancelEventArgs(Of TEntityBase))
                Dim handler = DirectCast(Me.Events("eAfterNewItem"), EventHandler(Of CancelEventArgs(Of TEntityBase)))
                If handler IsNot Nothing Then
                    handler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' After Sync
        ''' </summary>
        ''' <param name="item"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overridable Function OnAfterSync(item As TEntityBase) As Boolean Implements IDataCRUDEvents(Of TEntityBase).OnAfterSync
            ' A cancelled eAfterSync makes Sync return without rebinding controls.
            If Me.Events("eAfterSync") IsNot Nothing Then
                Dim e As New CancelEventArgs(Of TEntityBase)(item)
                RaiseEvent eAfterSync(Me, e)
                Return Not e.Cancel
            Else
                Return Not False
            End If
        End Function

        ''' <summary>
        ''' Same Events-list storage as eAfterNewItem, under the key "eAfterSync".
        ''' </summary>
        Public Shadows Custom Event eAfterSync As EventHandler(Of CancelEventArgs(Of TEntityBase)) Implements IDataCRUDEvents(Of TEntityBase).eAfterSync
            AddHandler(value As EventHandler(Of CancelEventArgs(Of TEntityBase)))
                Dim handler = DirectCast(Me.Events("eAfterSync"), EventHandler(Of CancelEventArgs(Of TEntityBase)))
                If handler Is Nothing Then
                    Me.Events.AddHandler("eAfterSync", value)
                Else
                    Me.Events("eAfterSync") = DirectCast([Delegate].Combine(handler, value), EventHandler(Of CancelEventArgs(Of TEntityBase)))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of CancelEventArgs(Of TEntityBase)))
                Dim handler = DirectCast(Me.Events("eAfterSync"), EventHandler(Of CancelEventArgs(Of TEntityBase)))
                If handler Is Nothing Then
                    Me.Events.RemoveHandler("eAfterSync", value)
                Else
                    Me.Events("eAfterSync") = DirectCast([Delegate].Remove(handler, value), EventHandler(Of CancelEventArgs(Of TEntityBase)))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As CancelEventArgs(Of TEntityBase))
                Dim handler = DirectCast(Me.Events("eAfterSync"), EventHandler(Of CancelEventArgs(Of TEntityBase)))
                If handler IsNot Nothing Then
                    handler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' After Update
        ''' </summary>
        ''' <param name="item"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overridable Function OnAfterUpdate(item As TEntityBase) As Boolean Implements IDataCRUDEvents(Of TEntityBase).OnAfterUpdate
            ' A True result marks the update as accepted; UpdateItem turns a cancel into isModi
            ' True.
            If Me.Events("eAfterUpdate") IsNot Nothing Then
                Dim e As New CancelEventArgs(Of TEntityBase)(item)
                RaiseEvent eAfterUpdate(Me, e)
                Return Not e.Cancel
            Else
                Return Not False
            End If
        End Function

        ''' <summary>
        ''' Same Events-list storage as the other after-events, under the key "eAfterUpdate".
        ''' </summary>
        Public Shadows Custom Event eAfterUpdate As EventHandler(Of CancelEventArgs(Of TEntityBase)) Implements IDataCRUDEvents(Of TEntityBase).eAfterUpdate
            AddHandler(value As EventHandler(Of CancelEventArgs(Of TEntityBase)))
                Dim handler = DirectCast(Me.Events("eAfterUpdate"), EventHandler(Of CancelEventArgs(Of TEntityBase)))
                If handler Is Nothing Then
                    Me.Events.AddHandler("eAfterUpdate", value)
                Else
                    Me.Events("eAfterUpdate") = DirectCast([Delegate].Combine(handler, value), EventHandler(Of CancelEventArgs(Of TEntityBase)))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of CancelEventArgs(Of TEntityBase)))
                Dim handler = DirectCast(Me.Events("eAfterUpdate"), EventHandler(Of CancelEventArgs(Of TEntityBase)))
                If handler Is Nothing Then
                    Me.Events.RemoveHandler("eAfterUpdate", value)
                Else
                    Me.Events("eAfterUpdate") = DirectCast([Delegate].Remove(handler, value), EventHandler(Of CancelEventArgs(Of TEntityBase)))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As CancelEventArgs(Of TEntityBase))
                Dim handler = DirectCast(Me.Events("eAfterUpdate"), EventHandler(Of CancelEventArgs(Of TEntityBase)))
                If handler IsNot Nothing Then
                    handler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

#End Region

#Region "Context Properties"

        ''' <summary>
        ''' Connection key
        ''' </summary>
        Private sConnectionKey As String
        ''' <summary>
        ''' The key selects the connection manager entry used when Context creates a context;
        ''' changing it does not affect a context that already exists.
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
        ''' Db Context
        ''' </summary>
        ''' <remarks></remarks>
        Private cContext As TContext
        Public Overridable Property Context As TContext Implements IDataCRUDProperties(Of TEntityBase, TContext).Context
            Get

                ' Garantisce che context sia inizializzato
                If cContext Is Nothing Then
                    ' DirectCast throws if the factory's context is not of type TContext; the form
                    ' then owns the new instance and disposes it in Dispose.
                    cContext = DirectCast(DC.App.BaseApp.Current.ConnectionMan(ConnectionKey).DbContextFactory.Create(), TContext)
                    MustDisposeContext = True
                End If

                Return cContext
            End Get

            Protected Set(value As TContext)
                ' Assigning the same instance does nothing. Replacing an owned context disposes it
                ' and clears ownership, so an assigned context is never disposed by the form;
                ' assigning Nothing makes the next read create a fresh one.
                If cContext IsNot value Then

                    If cContext IsNot Nothing AndAlso MustDisposeContext Then
                        cContext.Dispose()
                        MustDisposeContext = False
                    End If

                    cContext = value
                End If
            End Set
        End Property


        ''' <summary>
        ''' Entity correntemente sotto gestione, impostato anche l'oggetto DataSource di Source
        ''' </summary>
        Private cCurrent As TEntityBase
        Public Overridable Property Current As TEntityBase Implements IDataCRUDProperties(Of TEntityBase, TContext).Current
            Get
                Return cCurrent
            End Get
            Protected Set(value As TEntityBase)
                cCurrent = value
                ' Setting the entity also sets Source.DataSource, so bound controls follow it;
                ' Nothing also clears the binding source.
                Source.DataSource = value
            End Set
        End Property

#End Region

    End Class

End Namespace
