' Shows and edits the rows that belong to one parent transport record in an ObjectListView grid
' bound to an Entity Framework context. A caller sets CurrentParent, runs Init once, then runs
' Sync to load that parent's rows into the context. NewItem, NewRow, RemoveRow and UpdateItem then
' change rows, and each operation calls an overridable On... step wrapped in cancelable before and
' after events. Rows of every parent loaded so far stay in the context's Local collection, and the
' grid narrows them to the current parent through its own model filter. Cell editing swaps in
' combo boxes and a numeric box for some columns and converts the edited value back to the
' column's type.
Imports BrightIdeasSoftware
Imports Jallavik.ADR.Core.UI.Interfaces
Imports Jallavik.ADR.Entities
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.Framework
Imports Jallavik.Framework.UI.Icons
Imports System.ComponentModel
Imports System.Data.Entity
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.Data.Entities

Namespace Core.UI.Grid

    ''' <summary>
    ''' The New constraint on TEntityRows lets OnNewItem build rows, and the class acts as its own
    ''' IModelFilter. The flags below hold the state the CRUD operations read: Init runs only while
    ''' isInit is False, most operations do nothing until isInit is True, and UpdateItem works only
    ''' while isModi is True.
    ''' </summary>
    Public Class ucGrdTrasportoRows(Of TEntityParent As {Trasporto}, TEntityRows As {TrasportoRiga, New}) : Inherits Framework.UI.List.ucDataListView(Of TEntityRows, adrman)
        Implements IDataCRUDEvents, IDataCRUDEvents(Of TEntityRows), IDataCRUDOperations, IModelFilter, IGrdDocRelazionePageOperations

        ''' <summary>
        ''' Set True only by Init, and only when OnSyncExternal is not cancelled;
        ''' InitializeCRUDOperations resets it.
        ''' </summary>
        Private boIsInit As Boolean
        ''' <summary>
        ''' Flag di stato automatizzato, =True quando il controllo è inizializzato, a False altrimenti.
        ''' </summary>
        Public Overridable Property isInit() As Boolean Implements IDataCRUDOperations.isInit
            Get
                Return boIsInit
            End Get
            Protected Set(ByVal value As Boolean)
                boIsInit = value
            End Set
        End Property

        ''' <summary>
        ''' NewItem and NewRow reset this to False on entry and set it True only when, after the new
        ''' row is added, the context's Local collection yields a non-empty binding list.
        ''' </summary>
        Private boIsNew As Boolean
        ''' <summary>
        ''' Flag di stato automatizzato, =True quando è inserito un nuovo item, a False negli altri casi.
        ''' </summary>
        Public Overridable Property isNew() As Boolean Implements IDataCRUDOperations.isNew
            Get
                Return boIsNew
            End Get
            Protected Set(ByVal value As Boolean)
                boIsNew = value
            End Set
        End Property

        ''' <summary>
        ''' Means the grid currently shows the current parent's rows. This is separate from the
        ''' per-GUID isSync(Guid) overload, and the CurrentParent setter clears it so the next Sync
        ''' reloads.
        ''' </summary>
        Private boIsSync As Boolean
        ''' <summary>
        ''' Flag di stato automatizzato, =True quando gli item sono sincronizzati dal database, a False altrimenti.
        ''' </summary>
        Public Overridable Property isSync() As Boolean Implements IDataCRUDOperations.isSync
            Get
                Return boIsSync
            End Get
            Protected Set(ByVal value As Boolean)
                boIsSync = value
            End Set
        End Property

        ''' <summary>
        ''' In this class it is written only by UpdateItem and InitializeCRUDOperations, and
        ''' UpdateItem does its work only while it is True.
        ''' </summary>
        Private boIsModi As Boolean
        ''' <summary>
        ''' Flag di stato automatizzato, =True quando gli item sono stati modificati, a False altrimenti.
        ''' </summary>
        Public Overridable Property isModi() As Boolean Implements IDataCRUDOperations.isModi
            Get
                Return boIsModi
            End Get
            Protected Set(ByVal value As Boolean)
                boIsModi = value
            End Set
        End Property

        ''' <summary>
        ''' In this class it is written only by InitializeCRUDOperations.
        ''' </summary>
        Private boIsDel As Boolean
        ''' <summary>
        ''' Flag di stato automatizzato, =True quando gli item sono stati cancellati, a False altrimenti.
        ''' </summary>
        Public Overridable Property isDel() As Boolean Implements IDataCRUDOperations.isDel
            Get
                Return boIsDel
            End Get
            Protected Set(ByVal value As Boolean)
                boIsDel = value
            End Set
        End Property


#Region "Data/Entity events"

        ''' <summary>
        ''' Gestione dell'evento iniziale.
        ''' </summary>
        Public Custom Event eSyncExternal As EventHandler(Of System.ComponentModel.CancelEventArgs) Implements IDataCRUDEvents.eSyncExternal
            AddHandler(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
                ' Handlers are kept in the component's Events list under a string key, and the
                ' same key must be used by all three accessors and by the matching On... method.
                ' The first handler creates the entry, and later ones are merged with
                ' Delegate.Combine.
                Dim d As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Events("eSyncExternal"), EventHandler(Of System.ComponentModel.CancelEventArgs))
                If d Is Nothing Then
                    Events.AddHandler("eSyncExternal", value)
                Else
                    Events("eSyncExternal") = CType([Delegate].Combine(d, value), EventHandler(Of System.ComponentModel.CancelEventArgs))
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
                ' Delegate.Remove returns Nothing once the last handler is gone, and that Nothing
                ' is stored back, so the On... method sees no handlers again and takes its default
                ' path.
                Dim d As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Events("eSyncExternal"), EventHandler(Of System.ComponentModel.CancelEventArgs))
                If d Is Nothing Then
                    Events.RemoveHandler("eSyncExternal", value)
                Else
                    Events("eSyncExternal") = CType([Delegate].Remove(d, value), EventHandler(Of System.ComponentModel.CancelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
                ' The combined delegate runs every handler in turn with one shared args object, so
                ' for cancel events the value of Cancel left by the last handler decides.
                Dim d As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Events("eSyncExternal"), EventHandler(Of System.ComponentModel.CancelEventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Evento di inizializzazione e sincronizzazione esterna.
        ''' </summary>
        Protected Overridable Function OnSyncExternal() As Boolean
            ' With no handlers the step counts as allowed. Init stores this result in isInit, so a
            ' cancel leaves the control uninitialised and lets a later Init run the whole setup
            ' again.
            If Not Events("eSyncExternal") Is Nothing Then
                Dim e As New System.ComponentModel.CancelEventArgs()
                RaiseEvent eSyncExternal(Me, e)
                Return (Not e.Cancel)
            End If
            Return True
        End Function

        ''' <summary>
        ''' Explicit interface members forward to the protected overridable methods, so callers
        ''' through IDataCRUDEvents reach any subclass override. Every _Interface member below works
        ''' the same way.
        ''' </summary>
        Private Function OnSyncExternal_Interface() As Boolean Implements IDataCRUDEvents.OnSyncExternal
            Return OnSyncExternal()
        End Function

        ''' <summary>
        ''' Evento generato prima della creazione di un nuovo item.
        ''' </summary>
        Public Custom Event eBeforeNewItem As EventHandler(Of System.ComponentModel.CancelEventArgs) Implements IDataCRUDEvents.eBeforeNewItem
            AddHandler(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
                Dim d As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Events("eBeforeNewItem"), EventHandler(Of System.ComponentModel.CancelEventArgs))
                If d Is Nothing Then
                    Events.AddHandler("eBeforeNewItem", value)
                Else
                    Events("eBeforeNewItem") = CType([Delegate].Combine(d, value), EventHandler(Of System.ComponentModel.CancelEventArgs))
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
                Dim d As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Events("eBeforeNewItem"), EventHandler(Of System.ComponentModel.CancelEventArgs))
                If d Is Nothing Then
                    Events.RemoveHandler("eBeforeNewItem", value)
                Else
                    Events("eBeforeNewItem") = CType([Delegate].Remove(d, value), EventHandler(Of System.ComponentModel.CancelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
                Dim d As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Events("eBeforeNewItem"), EventHandler(Of System.ComponentModel.CancelEventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Restituisce TRUE se la creazione di un nuovo item può essere iniziata.
        ''' </summary>
        Protected Overridable Function OnBeforeNewItem() As Boolean
            ' NewItem and NewRow stop before any row is created when this returns False.
            If Not Events("eBeforeNewItem") Is Nothing Then
                Dim e As New System.ComponentModel.CancelEventArgs()
                RaiseEvent eBeforeNewItem(Me, e)
                Return (Not e.Cancel)
            End If
            Return True
        End Function

        Private Function OnBeforeNewItem_Interface() As Boolean Implements IDataCRUDEvents.OnBeforeNewItem
            Return OnBeforeNewItem()
        End Function


        ''' <summary>
        ''' Evento generato prima dell'inizio della sincronizzazione degli items dal database.
        ''' </summary>
        Public Custom Event eBeforeSync As EventHandler(Of System.ComponentModel.CancelEventArgs) Implements IDataCRUDEvents.eBeforeSync
            AddHandler(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
                Dim d As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Events("eBeforeSync"), EventHandler(Of System.ComponentModel.CancelEventArgs))
                If d Is Nothing Then
                    Events.AddHandler("eBeforeSync", value)
                Else
                    Events("eBeforeSync") = CType([Delegate].Combine(d, value), EventHandler(Of System.ComponentModel.CancelEventArgs))
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
                Dim d As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Events("eBeforeSync"), EventHandler(Of System.ComponentModel.CancelEventArgs))
                If d Is Nothing Then
                    Events.RemoveHandler("eBeforeSync", value)
                Else
                    Events("eBeforeSync") = CType([Delegate].Remove(d, value), EventHandler(Of System.ComponentModel.CancelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
                Dim d As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Events("eBeforeSync"), EventHandler(Of System.ComponentModel.CancelEventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Restituisce TRUE se la sincronizzazione può essere iniziata.
        ''' </summary>
        Protected Overridable Function OnBeforeSync() As Boolean
            ' Sync stops before OnSync touches the database when this returns False.
            If Not Events("eBeforeSync") Is Nothing Then
                Dim e As New System.ComponentModel.CancelEventArgs()
                RaiseEvent eBeforeSync(Me, e)
                Return (Not e.Cancel)
            End If
            Return True
        End Function

        Private Function OnBeforeSync_Interface() As Boolean Implements IDataCRUDEvents.OnBeforeSync
            Return OnBeforeSync()
        End Function

        ''' <summary>
        ''' Evento generato prima di iniziare l'update di un item.
        ''' </summary>
        Public Custom Event eBeforeUpdate As EventHandler(Of System.ComponentModel.CancelEventArgs) Implements IDataCRUDEvents.eBeforeUpdate
            AddHandler(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
                Dim d As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Events("eBeforeUpdate"), EventHandler(Of System.ComponentModel.CancelEventArgs))
                If d Is Nothing Then
                    Events.AddHandler("eBeforeUpdate", value)
                Else
                    Events("eBeforeUpdate") = CType([Delegate].Combine(d, value), EventHandler(Of System.ComponentModel.CancelEventArgs))
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
                Dim d As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Events("eBeforeUpdate"), EventHandler(Of System.ComponentModel.CancelEventArgs))
                If d Is Nothing Then
                    Events.RemoveHandler("eBeforeUpdate", value)
                Else
                    Events("eBeforeUpdate") = CType([Delegate].Remove(d, value), EventHandler(Of System.ComponentModel.CancelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
                Dim d As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Events("eBeforeUpdate"), EventHandler(Of System.ComponentModel.CancelEventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Restituisce TRUE se la modfica dell'item corrente può essere iniziata.
        ''' </summary>
        Protected Overridable Function OnBeforeUpdate() As Boolean
            ' UpdateItem skips OnUpdate when this returns False, and isModi then stays True.
            If Not Events("eBeforeUpdate") Is Nothing Then
                Dim e As New System.ComponentModel.CancelEventArgs()
                RaiseEvent eBeforeUpdate(Me, e)
                Return (Not e.Cancel)
            End If
            Return True
        End Function

        Private Function OnBeforeUpdate_Interface() As Boolean Implements IDataCRUDEvents.OnBeforeUpdate
            Return OnBeforeUpdate()
        End Function

        ''' <summary>
        ''' Evento generato al cambio dello stato di modifica degli item.
        ''' </summary>
        Public Custom Event eIsModiChanged As EventHandler(Of EventArgs) Implements IDataCRUDEvents.eIsModiChanged
            AddHandler(ByVal value As EventHandler(Of EventArgs))
                Dim d As EventHandler(Of EventArgs) = CType(Events("eIsModiChanged"), EventHandler(Of EventArgs))
                If d Is Nothing Then
                    Events.AddHandler("eIsModiChanged", value)
                Else
                    Events("eIsModiChanged") = CType([Delegate].Combine(d, value), EventHandler(Of EventArgs))
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of EventArgs))
                Dim d As EventHandler(Of EventArgs) = CType(Events("eIsModiChanged"), EventHandler(Of EventArgs))
                If d Is Nothing Then
                    Events.RemoveHandler("eIsModiChanged", value)
                Else
                    Events("eIsModiChanged") = CType([Delegate].Remove(d, value), EventHandler(Of EventArgs))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
                Dim d As EventHandler(Of EventArgs) = CType(Events("eIsModiChanged"), EventHandler(Of EventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        Protected Overridable Sub OnIsModiChanged()
            ' Raised after a cell edit is committed, after a row is removed, and at the end of
            ' every UpdateItem that ran, whether or not isModi actually changed value.
            If Not Events("eIsModiChanged") Is Nothing Then
                RaiseEvent eIsModiChanged(Me, EventArgs.Empty)
            End If
        End Sub

        Private Sub OnIsModiChanged_Interface() Implements IDataCRUDEvents.OnIsModiChanged
            OnIsModiChanged()
        End Sub

        ''' <summary>
        ''' Crea un nuovo item associato al parent corrente.
        ''' </summary>
        Protected Overridable Function OnNewItem() As Boolean
            ' Creates and tracks a row for the current parent, and sets Current to it so that
            ' OnAfterNewItem(Current) in the callers receives the new row. Returns False and does
            ' nothing when either the parent or the context is missing.
            Dim boIsCommit As Boolean = False

            If Not (CurrentParent Is Nothing) And Not (Context Is Nothing) Then
                Dim cVS As IDbSet(Of TEntityRows) = Context.Set(Of TEntityRows)()
                Dim icount As Integer = Me.Items.Count + 1
                Dim item As TEntityRows
                ' The New constraint on TEntityRows guarantees a parameterless constructor here.
                item = Activator.CreateInstance(Of TEntityRows)()
                With item
                    .GUID = Guid.NewGuid()
                    ' Both the foreign key and the navigation property are set, so the row points
                    ' at the parent whether it is read by key or by reference.
                    .GUIDP_Trasporto = CurrentParent.GUID
                    .Trasporto = CurrentParent
                End With
                ' Adding the row puts it in the Added state and into the set's Local collection,
                ' which is what proGetBindingList reads. Nothing is written to the database here.
                cVS.Add(item)
                Me.Current = item
                boIsCommit = True
            End If

            Return boIsCommit
        End Function

        Private Function OnNewItem_Interface() As Boolean Implements IDataCRUDEvents.OnNewItem
            Return OnNewItem()
        End Function

        ''' <summary>
        ''' Associato alla rotine di sync righe documento
        ''' </summary>
        Protected Overridable Function OnSync() As Boolean

            ' The per-GUID list records which parents were already loaded. For example, the first
            ' call for a parent with no rows queries the database, finds Local empty (if no other
            ' rows are tracked), returns False, and still marks the GUID. A second call for that
            ' parent then skips the query and returns True.
            Dim boIsSync As Boolean = Me.isSync(CurrentParent.GUID)

            If Not boIsSync Then

                Dim cVS As IDbSet(Of TEntityRows) = Context.Set(Of TEntityRows)()

                ' The query is deferred until Load, which runs it and adds the results to the
                ' context's Local collection without returning them.
                Dim chQ = _
                    From item In cVS _
                    Where _
                        item.GUIDP_Trasporto = CurrentParent.GUID _
                    Order By _
                        item.Localizzazione

                chQ.Load()

                ' Local holds every tracked row of this type, including rows of other parents
                ' loaded earlier, so this count is not limited to the current parent.
                If cVS.Local.Count > 0 Then
                    boIsSync = True
                End If

                ' The GUID is marked even when no rows came back, so the database is queried at
                ' most once per parent for the lifetime of this control.
                Me.isSync(CurrentParent.GUID) = True

            End If

            Return boIsSync
        End Function

        Private Function OnSync_Interface() As Boolean Implements IDataCRUDEvents.OnSync
            Return OnSync()
        End Function

        ''' <summary>
        ''' Salva su db lo stato corrente dell'item appena modificato.
        ''' </summary>
        Protected Overridable Function OnUpdate() As Boolean
            ' Returns False, so UpdateItem leaves isModi True and reports failure unless a
            ' subclass overrides this.
            Return False
        End Function

        Private Function OnUpdate_Interface() As Boolean Implements IDataCRUDEvents.OnUpdate
            Return OnUpdate()
        End Function


        ''' <summary>
        ''' Evento generato dopo la creazione di un nuovo item.
        ''' </summary>
        Public Custom Event eAfterNewItem As EventHandler(Of Framework.CancelEventArgs(Of TEntityRows)) Implements IDataCRUDEvents(Of TEntityRows).eAfterNewItem
            AddHandler(ByVal value As EventHandler(Of Framework.CancelEventArgs(Of TEntityRows)))
                Dim d As EventHandler(Of Framework.CancelEventArgs(Of TEntityRows)) = CType(Events("eAfterNewItem"), EventHandler(Of Framework.CancelEventArgs(Of TEntityRows)))
                If d Is Nothing Then
                    Events.AddHandler("eAfterNewItem", value)
                Else
                    Events("eAfterNewItem") = CType([Delegate].Combine(d, value), EventHandler(Of Framework.CancelEventArgs(Of TEntityRows)))
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of Framework.CancelEventArgs(Of TEntityRows)))
                Dim d As EventHandler(Of Framework.CancelEventArgs(Of TEntityRows)) = CType(Events("eAfterNewItem"), EventHandler(Of Framework.CancelEventArgs(Of TEntityRows)))
                If d Is Nothing Then
                    Events.RemoveHandler("eAfterNewItem", value)
                Else
                    Events("eAfterNewItem") = CType([Delegate].Remove(d, value), EventHandler(Of Framework.CancelEventArgs(Of TEntityRows)))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As Framework.CancelEventArgs(Of TEntityRows))
                Dim d As EventHandler(Of Framework.CancelEventArgs(Of TEntityRows)) = CType(Events("eAfterNewItem"), EventHandler(Of Framework.CancelEventArgs(Of TEntityRows)))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Restituisce TRUE se la creazione dell'item può considerarsi conclusa.
        ''' </summary>
        Protected Overridable Function OnAfterNewItem(ByVal item As TEntityRows) As Boolean
            If Not Events("eAfterNewItem") Is Nothing Then
                ' The item is handed to the handlers inside the args, and they can cancel to make
                ' the creation count as failed.
                Dim e As New Framework.CancelEventArgs(Of TEntityRows)(item)
                RaiseEvent eAfterNewItem(Me, e)
                Return (Not e.Cancel)
            End If
            Return True
        End Function

        Private Function OnAfterNewItem_Interface(ByVal item As TEntityRows) As Boolean Implements IDataCRUDEvents(Of TEntityRows).OnAfterNewItem
            Return OnAfterNewItem(item)
        End Function

        ''' <summary>
        ''' Evento generato dopo la sincronizzazione degli items dal database.
        ''' </summary>
        Public Custom Event eAfterSync As EventHandler(Of Framework.CancelEventArgs(Of TEntityRows)) Implements IDataCRUDEvents(Of TEntityRows).eAfterSync
            AddHandler(ByVal value As EventHandler(Of Framework.CancelEventArgs(Of TEntityRows)))
                Dim d As EventHandler(Of Framework.CancelEventArgs(Of TEntityRows)) = CType(Events("eAfterSync"), EventHandler(Of Framework.CancelEventArgs(Of TEntityRows)))
                If d Is Nothing Then
                    Events.AddHandler("eAfterSync", value)
                Else
                    Events("eAfterSync") = CType([Delegate].Combine(d, value), EventHandler(Of Framework.CancelEventArgs(Of TEntityRows)))
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of Framework.CancelEventArgs(Of TEntityRows)))
                Dim d As EventHandler(Of Framework.CancelEventArgs(Of TEntityRows)) = CType(Events("eAfterSync"), EventHandler(Of Framework.CancelEventArgs(Of TEntityRows)))
                If d Is Nothing Then
                    Events.RemoveHandler("eAfterSync", value)
                Else
                    Events("eAfterSync") = CType([Delegate].Remove(d, value), EventHandler(Of Framework.CancelEventArgs(Of TEntityRows)))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As Framework.CancelEventArgs(Of TEntityRows))
                Dim d As EventHandler(Of Framework.CancelEventArgs(Of TEntityRows)) = CType(Events("eAfterSync"), EventHandler(Of Framework.CancelEventArgs(Of TEntityRows)))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Restituisce TRUE se la sincronizzazione è andata a buon fine.
        ''' </summary>
        Protected Overridable Function OnAfterSync(ByVal item As TEntityRows) As Boolean
            If Not Events("eAfterSync") Is Nothing Then
                ' Sync passes Current at the time the load finishes, which may be Nothing or a row
                ' selected before the load.
                Dim e As New Framework.CancelEventArgs(Of TEntityRows)(item)
                RaiseEvent eAfterSync(Me, e)
                Return (Not e.Cancel)
            End If
            Return True
        End Function

        Private Function OnAfterSync_Interface(ByVal item As TEntityRows) As Boolean Implements IDataCRUDEvents(Of TEntityRows).OnAfterSync
            Return OnAfterSync(item)
        End Function


        ''' <summary>
        ''' Evento generato dopo l'update di un item.
        ''' </summary>
        Public Custom Event eAfterUpdate As EventHandler(Of Framework.CancelEventArgs(Of TEntityRows)) Implements IDataCRUDEvents(Of TEntityRows).eAfterUpdate
            AddHandler(ByVal value As EventHandler(Of Framework.CancelEventArgs(Of TEntityRows)))
                Dim d As EventHandler(Of Framework.CancelEventArgs(Of TEntityRows)) = CType(Events("eAfterUpdate"), EventHandler(Of Framework.CancelEventArgs(Of TEntityRows)))
                If d Is Nothing Then
                    Events.AddHandler("eAfterUpdate", value)
                Else
                    Events("eAfterUpdate") = CType([Delegate].Combine(d, value), EventHandler(Of Framework.CancelEventArgs(Of TEntityRows)))
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of Framework.CancelEventArgs(Of TEntityRows)))
                Dim d As EventHandler(Of Framework.CancelEventArgs(Of TEntityRows)) = CType(Events("eAfterUpdate"), EventHandler(Of Framework.CancelEventArgs(Of TEntityRows)))
                If d Is Nothing Then
                    Events.RemoveHandler("eAfterUpdate", value)
                Else
                    Events("eAfterUpdate") = CType([Delegate].Remove(d, value), EventHandler(Of Framework.CancelEventArgs(Of TEntityRows)))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As Framework.CancelEventArgs(Of TEntityRows))
                Dim d As EventHandler(Of Framework.CancelEventArgs(Of TEntityRows)) = CType(Events("eAfterUpdate"), EventHandler(Of Framework.CancelEventArgs(Of TEntityRows)))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Restituisce TRUE se la modfica dell'item corrente può considerarsi conclusa.
        ''' </summary>
        Protected Overridable Function OnAfterUpdate(ByVal item As TEntityRows) As Boolean
            If Not Events("eAfterUpdate") Is Nothing Then
                Dim e As New Framework.CancelEventArgs(Of TEntityRows)(item)
                RaiseEvent eAfterUpdate(Me, e)
                Return (Not e.Cancel)
            End If
            Return True
        End Function

        Private Function OnAfterUpdate_Interface(ByVal item As TEntityRows) As Boolean Implements IDataCRUDEvents(Of TEntityRows).OnAfterUpdate
            Return OnAfterUpdate(item)
        End Function

#End Region

#Region " CRUD Operations "


        ''' <summary>
        ''' Inizializza i servizi da utilizzare nel form.
        ''' </summary>
        Public Overridable Function Init() As Boolean Implements IDataCRUDOperations.Init
            ' Init runs only while isInit is False. Because isInit takes the result of
            ' OnSyncExternal, a cancelled external sync leaves this branch open for the next call.
            If Not Me.isInit Then

                ' These handlers are attached here rather than through Handles, so cell editing
                ' uses the pickers only after Init has run. They are removed first, so an Init
                ' repeated after a cancelled OnSyncExternal attaches them once.
                RemoveHandler MyBase.CellEditStarting, AddressOf Me_CellEditStarting
                RemoveHandler MyBase.CellEditFinishing, AddressOf Me_CellEditFinishing
                AddHandler MyBase.CellEditStarting, AddressOf Me_CellEditStarting
                AddHandler MyBase.CellEditFinishing, AddressOf Me_CellEditFinishing

                Me.OwnerDraw = True
                Me.RowHeight = 26
                Me.SmallImageList = absIconManager.Current.Library(enIconSize.Size24x24)
                Me.LargeImageList = absIconManager.Current.Library(enIconSize.Size48x48)
                Me.CellEditActivation = ObjectListView.CellEditActivateMode.SingleClick
                Me.BorderStyle = BorderStyle.None
                ' Filtering through Me is what limits the grid to the current parent, since the
                ' data source is the whole Local collection.
                Me.UseFiltering = True
                Me.ModelFilter = Me ' associa il filtro corrente
                Me.ColumnRadioVisible = False
                Me.ColumnIconVisible = True
                Me.EmptyListMsg = BaseApp.GetString("Nessuna riga presente")
                ' DefaultTableLayout may read Context on first use, so Context has to be set
                ' before Init unless a layout name was assigned explicitly.
                LoadLayout(DefaultTableLayout)

                Me.isInit = Me.OnSyncExternal()

            End If

            Return Me.isInit

        End Function

        ''' <summary>
        ''' Inizializza un nuovo item
        ''' </summary>
        Public Overridable Function NewItem() As Boolean Implements IDataCRUDOperations.NewItem
            ' Testa le condizioni preliminari alla creazione di un nuovo item
            If Not (CurrentParent Is Nothing) AndAlso Not (Context Is Nothing) Then

                Dim cItems As BindingList(Of TEntityRows) = Nothing

                Try

                    ' Reset first, so that any early exit or exception leaves isNew False.
                    Me.isNew = False
                    If Me.isInit Then
                        If OnBeforeNewItem() Then
                            If OnNewItem() Then
                                ' Each step runs only if the previous one succeeded. A False from
                                ' any of them leaves cItems as Nothing, and the Finally block then
                                ' clears the grid.
                                If OnAfterNewItem(Current) Then

                                    cItems = proGetBindingList()

                                    ' A Nothing list means Local ended up empty, which is treated
                                    ' as a failed creation.
                                    Me.isNew = (Not cItems Is Nothing)

                                End If
                            End If
                        End If
                    End If

                Catch ex As Exception
                    Me.isNew = False
                    BaseApp.Current.GlobalLogger.Append(ex)
                Finally
                    ' The Finally block runs after success, refusal and exceptions alike. On any
                    ' failure the grid's data source and Current are both cleared, not just left
                    ' unchanged.
                    If Me.isNew Then
                        Me.SetDataSource(cItems)
                        ' Current moves to the last element of the Local-backed list.
                        Me.Current = cItems.LastOrDefault
                    Else
                        Me.SetDataSource(Nothing)
                        Me.Current = Nothing
                    End If
                End Try

                Return Me.isNew

            End If

            Return False

        End Function

        ''' <summary>
        ''' Funzione di caricamento dei dati dal database.
        ''' </summary>
        Public Overridable Function Sync() As Boolean Implements IDataCRUDOperations.Sync
            ' When isSync is already True nothing reloads and True is returned. It is cleared only
            ' by a change of CurrentParent, by a failed Sync, or by InitializeCRUDOperations.
            If Not isSync Then

                ' Without a parent or a context the method falls through to the line that sets
                ' isSync to False and returns False.
                If Not (CurrentParent Is Nothing) AndAlso Not (Context Is Nothing) Then

                    Dim cItems As BindingList(Of TEntityRows) = Nothing

                    Try

                        If Me.isInit Then
                            If OnBeforeSync() Then
                                ' OnSync returns False for a parent whose rows were not loaded
                                ' before and whose query left Local empty, so that call also ends
                                ' with an empty grid.
                                If OnSync() Then
                                    If OnAfterSync(Current) Then

                                        cItems = proGetBindingList()

                                        ' Success needs Local to hold at least one row after the
                                        ' load. That row may belong to another parent, since the
                                        ' model filter hides it.
                                        Me.isSync = (Not cItems Is Nothing)

                                    End If
                                End If
                            End If
                        End If

                    Catch ex As Exception
                        Me.isSync = False
                        BaseApp.Current.GlobalLogger.Append(ex)
                    Finally

                        ' As in NewItem, a failure of any step clears the data source and Current.
                        If isSync Then
                            Me.SetDataSource(cItems)
                            ' After a load the first row of the list becomes Current.
                            Me.Current = cItems.FirstOrDefault
                        Else
                            Me.SetDataSource(Nothing)
                            Me.Current = Nothing
                        End If

                    End Try

                    Return Me.isSync

                End If

                ' Reached only when the parent or the context is missing.
                Me.isSync = False

            End If

            Return Me.isSync

        End Function

        ''' <summary>
        ''' Salva su db l'item appena modificato.
        ''' </summary>
        Public Overridable Function UpdateItem() As Boolean Implements IDataCRUDOperations.UpdateItem
            ' Nothing happens unless the control is initialised and marked modified, and in that
            ' case the result is True whenever isModi is already False.
            If Me.isInit Then
                If Me.isModi Then

                    Try

                        If OnBeforeUpdate() Then

                            ' isModi drops to False only when OnUpdate reports success.
                            Me.isModi = Not OnUpdate()

                        End If

                    Catch ex As Exception
                        BaseApp.Current.GlobalLogger.Append(ex)
                    Finally

                        ' Raised even when OnBeforeUpdate cancelled or OnUpdate threw, so
                        ' listeners must read isModi rather than assume it changed.
                        OnIsModiChanged()

                        If Not Me.isModi Then
                            ' The after-update step runs only after a successful save, and a
                            ' cancel from it sets isModi back to True. For example, OnUpdate True
                            ' followed by a cancelled eAfterUpdate gives isModi True and a return
                            ' of False.
                            Me.isModi = (Not OnAfterUpdate(Current))
                        End If

                    End Try

                End If
            End If

            Return (Not Me.isModi)

        End Function

        ''' <summary>
        ''' Clears four of the five state flags through their fields, so no setter override runs.
        ''' isNew is not touched here.
        ''' </summary>
        Protected Sub InitializeCRUDOperations()
            boIsInit = False
            boIsSync = False
            boIsModi = False
            boIsDel = False
        End Sub

#End Region


#Region " Shadow definitions "


        Private sDefaultTableLayout As String = String.Empty
        <Browsable(False)> _
        <Localizable(False)> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Overridable Overloads Property DefaultTableLayout As String
            Get
                ' The name is computed lazily from the entity's table name the first time it is
                ' read, and it is recomputed whenever the stored value is empty.
                If String.IsNullOrEmpty(sDefaultTableLayout) Then
                    sDefaultTableLayout = Context.GetTableName(Of TEntityRows)()
                    ' For example, "[dbo].[TrasportoRiga]" becomes "TrasportoRiga" and then
                    ' "TrasportoRiga.DOC".
                    sDefaultTableLayout = _
                        sDefaultTableLayout.Replace("[dbo].", String.Empty).Replace("[", String.Empty).Replace("]", String.Empty) _
                            & ".DOC"

                End If
                Return sDefaultTableLayout
            End Get
            Set(ByVal value As String)
                ' Assigning an empty string makes the next read derive the name from the table
                ' again.
                Me.sDefaultTableLayout = value

            End Set
        End Property

        Private cCurrentParent As TEntityParent = Nothing
        <Browsable(False)> _
        <Localizable(False)> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Overridable Property CurrentParent() As TEntityParent
            Get
                Return cCurrentParent
            End Get
            Set(ByVal value As TEntityParent)
                ' The comparison is by reference, so assigning the same parent object again keeps
                ' the current grid state, while a different object, even for the same record,
                ' forces a new Sync.
                If Me.cCurrentParent IsNot value Then
                    cCurrentParent = value
                    ' Only the grid-level flag is cleared. The per-GUID list keeps the old
                    ' parent's GUID, so returning to it later skips the database query and reuses
                    ' rows still in Local.
                    Me.isSync = False 'simulazione del non caricamento
                End If
            End Set
        End Property

        ''' <summary>
        ''' Holds the GUIDs of parents whose rows OnSync has already loaded. It is created on the
        ''' first GUID that is marked.
        ''' </summary>
        Private lisSyncGuid As List(Of Guid) = Nothing
        <Browsable(False)> _
        <Localizable(False)> _
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
        Public Overridable Property isSync(ByVal gGUID As Guid) As Boolean
            Get
                ' Returns False when the list was never created or is empty.
                Dim boFind As Boolean
                boFind = False
                If lisSyncGuid IsNot Nothing Then
                    If lisSyncGuid.Count > 0 Then
                        boFind = lisSyncGuid.Contains(gGUID)
                    End If
                End If
                Return boFind
            End Get
            Protected Set(value As Boolean)
                ' True appends without checking for duplicates. OnSync sets it only after finding
                ' the GUID absent, so within this class each GUID is stored once.
                If value Then
                    If lisSyncGuid Is Nothing Then
                        lisSyncGuid = New List(Of Guid) From {gGUID}
                    Else
                        lisSyncGuid.Add(gGUID)
                    End If
                Else
                    If lisSyncGuid Is Nothing Then
                    Else
                        ' Removes only the first matching GUID, and a GUID that is not in the list
                        ' is ignored.
                        If lisSyncGuid.Contains(gGUID) Then
                            lisSyncGuid.Remove(gGUID)
                        End If
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Does nothing when no cell is being edited. Otherwise it commits the edit and then raises
        ''' the modification event, without setting isModi itself.
        ''' </summary>
        Public Overrides Sub FinishCellEdit()
            If Me.IsCellEditing Then
                MyBase.FinishCellEdit()
                OnIsModiChanged()
            End If
        End Sub

#End Region


        ''' <summary>
        ''' Wraps the set's whole Local collection, so rows of every loaded parent are included, and
        ''' the grid filter narrows them down. An empty Local yields Nothing, which the callers read
        ''' as no rows or as failure.
        ''' </summary>
        Protected Overridable Function proGetBindingList() As BindingList(Of TEntityRows)
            Dim cDataSource As BindingList(Of TEntityRows) = Nothing
            Dim cVS As IDbSet(Of TEntityRows) = Context.Set(Of TEntityRows)()
            If cVS.Local.Count > 0 Then
                ' The EF ToBindingList extension returns a list kept in step with Local, so rows
                ' added or removed through the set show up in the bound list.
                cDataSource = cVS.Local.ToBindingList
                If cDataSource IsNot Nothing Then
                    If cDataSource.Count = 0 Then
                        cDataSource = Nothing
                    End If
                End If
            End If
            Return cDataSource
        End Function

        ''' <summary>
        ''' Builds a new picker on every edit start, listing the vehicles of the same company as the
        ''' current parent. CurrentParent must therefore not be Nothing when a vehicle cell is
        ''' edited.
        ''' </summary>
        Protected Overridable Function proGetVeicoloComboBoxFromContext() As Windows.Forms.ComboBox
            Dim cCB As New Windows.Forms.ComboBox()

            Dim cVS As IDbSet(Of Veicolo) = Context.Veicolo

            ' The query is filtered and sorted on the database side and returns whole Veicolo
            ' entities, so CellEditFinishing can read the selected item as a Veicolo.
            Dim chQ = _
                From veicolo In cVS _
                Where _
                    veicolo.GUIDP_Azienda = CurrentParent.GUIDP_Azienda _
                Order By _
                    veicolo.CI _
                Select _
                    veicolo

            ' ToArray runs the query once, and the items are the entities themselves rather than
            ' copied values.
            cCB.Items.AddRange(chQ.ToArray())
            cCB.DisplayMember = "CI"
            cCB.ValueMember = "GUID"
            ' DropDownList lets the user only choose from the list. No item is preselected from
            ' the cell's current value.
            cCB.DropDownStyle = ComboBoxStyle.DropDownList

            Return cCB

        End Function

        ''' <summary>
        ''' Same as the vehicle picker but over Contenitore, filtered by the parent's company and
        ''' sorted by CI.
        ''' </summary>
        Protected Overridable Function proGetContenitoreComboBoxFromContext() As Windows.Forms.ComboBox
            Dim cCB As New Windows.Forms.ComboBox()

            Dim cVS As IDbSet(Of Contenitore) = Context.Contenitore

            Dim chQ = _
                From contenitore In cVS _
                Where _
                    contenitore.GUIDP_Azienda = CurrentParent.GUIDP_Azienda _
                Order By _
                    contenitore.CI _
                Select _
                    contenitore

            cCB.Items.AddRange(chQ.ToArray())
            cCB.DisplayMember = "CI"
            cCB.ValueMember = "GUID"
            cCB.DropDownStyle = ComboBoxStyle.DropDownList

            Return cCB

        End Function

        ''' <summary>
        ''' Quantity editor with three decimal places and a range from zero to 9999999.999.
        ''' </summary>
        Protected Overridable Function proGetQtaNumericUpDown() As Windows.Forms.NumericUpDown
            Dim cNUD As New Windows.Forms.NumericUpDown
            cNUD.DecimalPlaces = 3
            cNUD.Minimum = Decimal.Zero
            ' Setting Value outside Minimum..Maximum makes NumericUpDown throw, so a stored
            ' negative quantity or one above this limit makes the Qta edit start fail.
            cNUD.Maximum = 9999999.999D
            cNUD.ThousandsSeparator = True
            cNUD.TextAlign = HorizontalAlignment.Right
            Return cNUD
        End Function

#Region " Grid events "

        ''' <summary>
        ''' Turns cell values into display text. Dates become short dates, vehicle and container
        ''' keys become their CI codes, and TipoUM objects become their trimmed CI. Other values
        ''' keep the default text.
        ''' </summary>
        Private Sub Me_CustomAspectToStringConverting(ByVal sender As Object, ByVal e As Framework.UI.List.Events.DataListViewValueCancelEventArgs(Of TEntityRows, adrman)) Handles Me.CustomAspectToStringConverting
            If Not (e.Value Is Nothing) Then
                Try

                    ' The date check comes first, so a date value is formatted this way whatever
                    ' its column.
                    If TypeOf e.Value Is Date Then
                        e.Format = CDate(e.Value).ToShortDateString
                    Else

                        Select Case e.Column

                            Case "GUID_Veicolo"
                                If Not (e.Value Is Nothing) Then
                                    ' Find looks for the key among tracked entities first and
                                    ' queries the database only when it is not found. An unknown
                                    ' key shows an empty cell rather than the GUID.
                                    Dim cItem = Context.Veicolo.Find(e.Value)
                                    If Not (cItem Is Nothing) AndAlso Not String.IsNullOrEmpty(cItem.CI) Then
                                        e.Format = cItem.CI
                                    Else
                                        e.Format = String.Empty
                                    End If
                                End If

                            Case "GUID_Contenitore"
                                If Not (e.Value Is Nothing) Then
                                    Dim cItem = Context.Contenitore.Find(e.Value)
                                    If Not (cItem Is Nothing) AndAlso Not String.IsNullOrEmpty(cItem.CI) Then
                                        e.Format = cItem.CI
                                    Else
                                        e.Format = String.Empty
                                    End If
                                End If

                            ' Only a TipoUM value is converted. Any other value in this column
                            ' keeps its default text.
                            Case "Contenitore.TipoUM"

                                If TypeOf e.Value Is TipoUM Then
                                    With CType(e.Value, TipoUM)
                                        e.Format = _
                                            If( _
                                                String.IsNullOrEmpty(.CI), _
                                                String.Empty, _
                                                .CI) _
                                            .Trim
                                    End With
                                End If

                        End Select


                    End If
                Catch ex As Exception
                    ' A failed lookup is logged, and the cell keeps whatever text had been set so
                    ' far.
                    BaseApp.Current.GlobalLogger.Append(ex)
                End Try
            End If

        End Sub

        ''' <summary>
        ''' Attached by Init rather than through Handles. It picks the editor control for the
        ''' columns that need one, and every other column keeps the grid's default editor.
        ''' </summary>
        Private Sub Me_CellEditStarting(ByVal sender As Object, ByVal e As BrightIdeasSoftware.CellEditEventArgs)

            Dim cItem As Object = e.RowObject
            Dim cColName As String = e.Column.AspectName

            Dim cExtendedEditControl As Windows.Forms.Control = Nothing

            ' Writes the column's tooltip to the global log as an Info entry each time an edit
            ' starts.
            BaseApp.Current.GlobalLogger.AppendLine( _
                "Indicate", _
                 Framework.Core.Log.enGlobalLoggerSeverity.Info, _
                e.Column.ToolTipText)

            Select Case cColName

                ' This branch assigns e.Control and its bounds directly, while the other cases set
                ' cExtendedEditControl and get their bounds from the shared block at the end.
                Case "StatoFisico"

                    Dim cCB As New Windows.Forms.ComboBox
                    Dim cBS As New BindingSource

                    cBS.DataMember = "adrStatoFisicoCALVIVAN"
                    cBS.DataSource = BaseApp.Current.LocaleDataSet
                    ' Only rows with ID up to 3 are offered. Display and value are both the DS
                    ' text, which is what CellEditFinishing writes back.
                    cBS.Filter = " ID <= 3 "

                    ' Selects the row whose DS equals the current cell value, and Find returns -1
                    ' when no row matches.
                    cBS.Position = cBS.Find("DS", e.Value)

                    cCB.Bounds = e.CellBounds
                    cCB.DropDownStyle = ComboBoxStyle.DropDownList

                    cCB.DataSource = cBS
                    cCB.DisplayMember = "DS"
                    cCB.ValueMember = "DS"

                    e.Control = cCB

                Case "GUID_Veicolo"
                    cExtendedEditControl = proGetVeicoloComboBoxFromContext()

                Case "GUID_Contenitore"
                    cExtendedEditControl = proGetContenitoreComboBoxFromContext()

                Case "Qta"
                    cExtendedEditControl = proGetQtaNumericUpDown()
                    ' CDec of the current cell value. A value that cannot be converted to Decimal
                    ' throws here.
                    CType(cExtendedEditControl, Windows.Forms.NumericUpDown).Value = CDec(e.Value)

            End Select

            ' Placing the control over the cell before handing it over makes it appear exactly on
            ' the edited cell.
            If Not (cExtendedEditControl Is Nothing) Then
                cExtendedEditControl.Bounds = e.CellBounds
                e.Control = cExtendedEditControl
            End If


        End Sub

        ''' <summary>
        ''' Attached by Init together with CellEditStarting. It turns the picker's selection into
        ''' the value written back, and it does nothing when the edit was cancelled.
        ''' </summary>
        Private Sub Me_CellEditFinishing(ByVal sender As Object, ByVal e As BrightIdeasSoftware.CellEditEventArgs)

            If Not e.Cancel Then


                Dim cItem As Object = e.RowObject
                Dim cColName As String = e.Column.AspectName

                Select Case cColName

                    Case "StatoFisico"

                        Dim oCB = CType(e.Control, ComboBox)

                        ' No selection stores an empty string. A selected item that is not a
                        ' DataRowView leaves NewValue as the grid set it.
                        If oCB.SelectedItem Is Nothing Then
                            e.NewValue = String.Empty
                        ElseIf TypeOf oCB.SelectedItem Is DataRowView Then

                            Dim oDRV As DataRowView = CType(oCB.SelectedItem, DataRowView)
                            Dim oDR = CType(oDRV.Row, DataRow)
                            ' The DS text is written back, which matches the DS-based lookup in
                            ' CellEditStarting.
                            e.NewValue = oDR("DS").ToString

                        End If

                    Case "GUID_Veicolo"

                        Dim oCB = CType(e.Control, ComboBox)
                        If Not (oCB.SelectedItem Is Nothing) AndAlso TypeOf oCB.SelectedItem Is Veicolo Then
                            Dim cVeicolo = CType(oCB.SelectedItem, Veicolo)
                            ' Both the key written by the grid and the navigation property are
                            ' updated, so the row stays consistent when read either way.
                            e.NewValue = cVeicolo.GUID
                            If Not (cItem Is Nothing) AndAlso TypeOf cItem Is TEntityRows Then
                                CType(cItem, TEntityRows).Veicolo = cVeicolo
                            End If
                        Else
                            ' With no valid selection only the navigation property is cleared, and
                            ' NewValue keeps the grid's value.
                            If Not (cItem Is Nothing) AndAlso TypeOf cItem Is TEntityRows Then
                                CType(cItem, TEntityRows).Veicolo = Nothing
                            End If
                        End If

                    Case "GUID_Contenitore"

                        Dim oCB = CType(e.Control, ComboBox)
                        If Not (oCB.SelectedItem Is Nothing) AndAlso TypeOf oCB.SelectedItem Is Contenitore Then
                            Dim cContenitore = CType(oCB.SelectedItem, Contenitore)
                            e.NewValue = cContenitore.GUID
                            If Not (cItem Is Nothing) AndAlso TypeOf cItem Is TEntityRows Then
                                CType(cItem, TEntityRows).Contenitore = cContenitore
                            End If
                        Else
                            If Not (cItem Is Nothing) AndAlso TypeOf cItem Is TEntityRows Then
                                CType(cItem, TEntityRows).Contenitore = Nothing
                            End If
                        End If

                    ' Other columns get the edited value converted to the column's DataType. For
                    ' example, "abc" typed into an Integer column throws, and the cell keeps its
                    ' original value instead.
                    Case Else
                        Try
                            e.NewValue = CTypeDynamic(e.NewValue, e.Column.DataType)
                        Catch ex As Exception
                            e.NewValue = e.Value
                        End Try
                End Select

            End If

        End Sub
#End Region


        ''' <summary>
        ''' Only the state flags are reset here. Grid setup and event wiring wait for Init.
        ''' </summary>
        Sub New()
            InitializeCRUDOperations()
        End Sub

#Region " IGrdDocRelazionePage "

        ''' <summary>
        ''' Model filter used by the grid. It keeps a row only if its GUIDP_Trasporto equals the
        ''' current parent's GUID, so with no parent, or for an object of another type, every row is
        ''' hidden.
        ''' </summary>
        Protected Overridable Function IModelFilterFilter(ByVal modelObject As Object) As Boolean
            Dim boIsModelFilter As Boolean = False
            ' Faccio il test sul documento
            If Not (Me.CurrentParent Is Nothing) Then
                If Not (modelObject Is Nothing) AndAlso (TypeOf modelObject Is TEntityRows) Then
                    With CType(modelObject, TEntityRows)
                        If .GUIDP_Trasporto = Me.CurrentParent.GUID Then
                            boIsModelFilter = True
                        End If
                    End With
                End If
            End If
            Return boIsModelFilter
        End Function

        Private Function IModelFilterFilter_Interface(modelObject As Object) As Boolean Implements BrightIdeasSoftware.IModelFilter.Filter
            Return IModelFilterFilter(modelObject)
        End Function

        ''' <summary>
        ''' Differs from NewItem in that the current list is read before creating. The Finally block
        ''' keys on the list rather than on isNew, so a refused or failed creation still shows the
        ''' existing rows instead of clearing the grid.
        ''' </summary>
        Public Overridable Function NewRow() As Boolean Implements IGrdDocRelazionePageOperations.NewRow
            ' Testa le condizioni preliminari alla creazione di un nuovo item
            If Not (CurrentParent Is Nothing) AndAlso Not (Context Is Nothing) Then

                ' The pre-read keeps the existing rows for display if any later step fails.
                Dim cItems As BindingList(Of TEntityRows) = proGetBindingList()

                Try

                    Me.isNew = False
                    If Me.isInit Then
                        If OnBeforeNewItem() Then
                            If OnNewItem() Then
                                If OnAfterNewItem(Current) Then

                                    ' Aggiorno la collection degli elementi
                                    cItems = proGetBindingList()
                                    Me.isNew = (Not cItems Is Nothing)

                                End If
                            End If
                        End If
                    End If

                Catch ex As Exception
                    Me.isNew = False
                    BaseApp.Current.GlobalLogger.Append(ex)
                Finally
                    ' After a successful creation this is the refreshed list, and Current goes to
                    ' its last element, as in NewItem.
                    If Not cItems Is Nothing Then
                        Me.SetDataSource(cItems)
                        Me.Current = cItems.LastOrDefault
                    Else
                        Me.SetDataSource(Nothing)
                        Me.Current = Nothing
                    End If

                End Try

                Return Me.isNew

            End If

            Return False

        End Function

        ''' <summary>
        ''' Commits any open cell edit, removes the selected row from the context, and then rebinds
        ''' the grid with the first row selected. Returns False when nothing was selected or an
        ''' exception occurred.
        ''' </summary>
        Public Overridable Function RemoveRow() As Boolean Implements IGrdDocRelazionePageOperations.RemoveRow
            Dim boIsOK As Boolean = False

            Dim cItems As BindingList(Of TEntityRows) = Nothing

            Try

                ' The pending edit is committed first so it is not left pointing at a row that is
                ' about to be removed.
                Me.FinishCellEdit()

                If Me.SelectedIndex >= 0 Then
                    ' The selected index is turned into the row entity through ObjectToEntityBase,
                    ' which keeps the selection tied to the entity that gets removed.
                    Dim obj = Me.ObjectToEntityBase(Me.SelectedIndex)
                    ' The row is removed from the context only. Standard EF behaviour drops it
                    ' from Local, and nothing is written to the database here.
                    Context.Set(Of TEntityRows)().Remove(obj)
                    Me.OnIsModiChanged()
                    boIsOK = True
                End If

                ' Rileggo la lista filtrata
                If boIsOK Then
                    cItems = proGetBindingList()
                End If

            Catch ex As Exception
                boIsOK = False
                BaseApp.Current.GlobalLogger.Append(ex)
            Finally
                ' When the removal leaves Local empty, proGetBindingList returns Nothing and the
                ' grid keeps its previous data source and selection.
                If Not (cItems Is Nothing) AndAlso (cItems.Count > 0) Then
                    Me.SetDataSource(cItems)
                    If Me.Items.Count > 0 Then
                        ' After rebinding, the first visible row is selected and becomes Current,
                        ' whichever row was removed.
                        Me.SelectedIndex = 0
                        Me.Current = ObjectToEntityBase(Me.SelectedIndex)
                    End If
                End If

            End Try


            Return boIsOK
        End Function

        ''' <summary>
        ''' Returns False and adds no rows.
        ''' </summary>
        Public Overridable Function SetDefaultRows() As Boolean Implements IGrdDocRelazionePageOperations.SetDefaultRows
            Return False
        End Function

#End Region

    End Class

End Namespace
