' Shows a document's rows as an editable grid, loading them through an Entity Framework context
' and showing only the rows whose GUIDP_Doc matches the current parent document. Init, Sync,
' NewItem or NewRow, UpdateItem and RemoveRow are the public steps; each runs a Before hook, an On
' step and an After hook, chained with AndAlso so any False or cancelled hook stops the rest. The
' rows bound to the grid always come from dbSet.Local through proGetBindingList, and the model
' filter hides rows of other documents. Two sync records work together: isSync marks whether the
' grid is bound for the current parent, and a per-GUID list records which parents were already
' queried. Init must succeed first, because every other operation checks isInit.
Imports System.Linq
Imports System.ComponentModel
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports Jallavik.ADR.Core.UI.Interfaces
Imports Jallavik.Framework
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.UI.List.Events
Imports BrightIdeasSoftware
Imports System.Data.Entity

Namespace Core.UI.Grid

#Region " Class ucGrdDocRows "
    Public Class ucGrdDocRows(Of TEntityParent As ADR.Entities.Main.Doc, TEntityRows As {Jallavik.Framework.Data.Entities.EntityBase, Jallavik.ADR.Entities.Main.Interfaces.IDocumentEntity, New})
        Inherits ucDataListView(Of TEntityRows, adrman)
        Implements IDataCRUDEvents, IDataCRUDEvents(Of TEntityRows), IDataCRUDOperations, IModelFilter, IGrdDocRelazionePageOperations

#Region " Variabili "

        ''' <summary>
        ''' Variabili statiche
        ''' </summary>
        Private boIsInit As Boolean
        ''' <summary>
        ''' Set by NewItem and NewRow only when a row was created and a binding list could be built;
        ''' InitializeCRUDOperations leaves it unchanged.
        ''' </summary>
        Private boIsNew As Boolean
        ''' <summary>
        ''' True once the grid is bound for the current parent; changing CurrentParent clears it, so
        ''' the next Sync rebinds.
        ''' </summary>
        Private boIsSync As Boolean
        ''' <summary>
        ''' Pending-change flag read by UpdateItem; UpdateItem clears it only when OnUpdate reports
        ''' a save and the after-update hook is not cancelled.
        ''' </summary>
        Private boIsModi As Boolean
        ''' <summary>
        ''' Only reset by InitializeCRUDOperations; no other shown code reads or writes it.
        ''' </summary>
        Private boIsDel As Boolean

#End Region 'Variabili


#Region " IDataCRUDEvents "

        ''' <summary>
        ''' Evento di inizializzazione del controllo
        ''' </summary>
        Public Custom Event eSyncExternal As EventHandler(Of CancelEventArgs) Implements IDataCRUDEvents.eSyncExternal
            AddHandler(value As EventHandler(Of CancelEventArgs))
                ' Handlers are kept in the component's Events list under a string key rather than
                ' a delegate field: the first handler is added to the list, and later ones are
                ' combined into the stored delegate.
                Dim ehEvent As EventHandler(Of CancelEventArgs) = CType(Me.Events("eSyncExternal"), EventHandler(Of CancelEventArgs))
                If (ehEvent Is Nothing) Then
                    Me.Events.AddHandler("eSyncExternal", value)
                Else
                    Me.Events("eSyncExternal") = CType([Delegate].Combine(ehEvent, value), EventHandler(Of CancelEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of CancelEventArgs))
                ' With nothing stored under the key the removal has no effect; otherwise
                ' Delegate.Remove drops the handler, and removing the last one stores Nothing,
                ' which the On functions treat as no handlers.
                Dim ehEvent As EventHandler(Of CancelEventArgs) = CType(Me.Events("eSyncExternal"), EventHandler(Of CancelEventArgs))
                If (ehEvent Is Nothing) Then
                    Me.Events.RemoveHandler("eSyncExternal", value)
                Else
                    Me.Events("eSyncExternal") = CType([Delegate].Remove(ehEvent, value), EventHandler(Of CancelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As CancelEventArgs)
                ' The handler list is read at raise time, so handlers added or removed between
                ' raises are respected.
                Dim ehEvent As EventHandler(Of CancelEventArgs) = CType(Me.Events("eSyncExternal"), EventHandler(Of CancelEventArgs))
                If Not (ehEvent Is Nothing) Then
                    ehEvent.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event
        ''' <summary>
        ''' Returns True when no handler is attached or no handler sets Cancel; Init stores this
        ''' result as isInit, so a cancelling handler keeps the control uninitialised.
        ''' </summary>
        Protected Overridable Function OnSyncExternal() As Boolean Implements IDataCRUDEvents.OnSyncExternal
            Dim boReturn As Boolean

            If (Not (Me.Events("eSyncExternal")) Is Nothing) Then
                Dim e As New CancelEventArgs
                RaiseEvent eSyncExternal(Me, e)
                boReturn = Not (e.Cancel)
            Else
                boReturn = True
            End If

            Return (boReturn)
        End Function

        ''' <summary>
        ''' Evento di inizializzazione della riga prima dell'inizio dell'editing
        ''' </summary>
        Public Custom Event eBeforeNewItem As EventHandler(Of CancelEventArgs) Implements IDataCRUDEvents.eBeforeNewItem
            AddHandler(value As EventHandler(Of CancelEventArgs))
                ' Same key-based handler storage as eSyncExternal, under the key "eBeforeNewItem".
                Dim ehEvent As EventHandler(Of CancelEventArgs) = CType(Me.Events("eBeforeNewItem"), EventHandler(Of CancelEventArgs))
                If (ehEvent Is Nothing) Then
                    Me.Events.AddHandler("eBeforeNewItem", value)
                Else
                    Me.Events("eBeforeNewItem") = CType([Delegate].Combine(ehEvent, value), EventHandler(Of CancelEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of CancelEventArgs))
                Dim ehEvent As EventHandler(Of CancelEventArgs) = CType(Me.Events("eBeforeNewItem"), EventHandler(Of CancelEventArgs))
                If (ehEvent Is Nothing) Then
                    Me.Events.RemoveHandler("eBeforeNewItem", value)
                Else
                    Me.Events("eBeforeNewItem") = CType([Delegate].Remove(ehEvent, value), EventHandler(Of CancelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As CancelEventArgs)
                Dim ehEvent As EventHandler(Of CancelEventArgs) = CType(Me.Events("eBeforeNewItem"), EventHandler(Of CancelEventArgs))
                If Not (ehEvent Is Nothing) Then
                    ehEvent.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event
        ''' <summary>
        ''' Gate for NewItem and NewRow: returning False (a handler set Cancel) stops the chain
        ''' before any entity is created.
        ''' </summary>
        Protected Overridable Function OnBeforeNewItem() As Boolean Implements IDataCRUDEvents.OnBeforeNewItem
            Dim boReturn As Boolean

            If (Not (Me.Events("eBeforeNewItem")) Is Nothing) Then
                Dim e As New CancelEventArgs
                RaiseEvent eBeforeNewItem(Me, e)
                boReturn = Not (e.Cancel)
            Else
                boReturn = True
            End If

            Return (boReturn)
        End Function

        ''' <summary>
        ''' Evento di inizializzazione della riga prima della sincronizzazione
        ''' </summary>
        Public Custom Event eBeforeSync As EventHandler(Of CancelEventArgs) Implements IDataCRUDEvents.eBeforeSync
            AddHandler(value As EventHandler(Of CancelEventArgs))
                ' Same key-based handler storage as eSyncExternal, under the key "eBeforeSync".
                Dim ehEvent As EventHandler(Of CancelEventArgs) = CType(Me.Events("eBeforeSync"), EventHandler(Of CancelEventArgs))
                If (ehEvent Is Nothing) Then
                    Me.Events.AddHandler("eBeforeSync", value)
                Else
                    Me.Events("eBeforeSync") = CType([Delegate].Combine(ehEvent, value), EventHandler(Of CancelEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of CancelEventArgs))
                Dim ehEvent As EventHandler(Of CancelEventArgs) = CType(Me.Events("eBeforeSync"), EventHandler(Of CancelEventArgs))
                If (ehEvent Is Nothing) Then
                    Me.Events.RemoveHandler("eBeforeSync", value)
                Else
                    Me.Events("eBeforeSync") = CType([Delegate].Remove(ehEvent, value), EventHandler(Of CancelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As CancelEventArgs)
                Dim ehEvent As EventHandler(Of CancelEventArgs) = CType(Me.Events("eBeforeSync"), EventHandler(Of CancelEventArgs))
                If Not (ehEvent Is Nothing) Then
                    ehEvent.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event
        ''' <summary>
        ''' Gate for Sync: a cancelling handler prevents the database load, and Sync then unbinds
        ''' the grid.
        ''' </summary>
        Protected Overridable Function OnBeforeSync() As Boolean Implements IDataCRUDEvents.OnBeforeSync
            Dim boReturn As Boolean

            If (Not (Me.Events("eBeforeSync")) Is Nothing) Then
                Dim e As New CancelEventArgs
                RaiseEvent eBeforeSync(Me, e)
                boReturn = Not (e.Cancel)
            Else
                boReturn = True
            End If

            Return (boReturn)
        End Function

        ''' <summary>
        ''' Evento di inizializzazione della riga prima dell'aggiornamento
        ''' </summary>
        Public Custom Event eBeforeUpdate As EventHandler(Of CancelEventArgs) Implements IDataCRUDEvents.eBeforeUpdate
            AddHandler(value As EventHandler(Of CancelEventArgs))
                ' Same key-based handler storage as eSyncExternal, under the key "eBeforeUpdate".
                Dim ehEvent As EventHandler(Of CancelEventArgs) = CType(Me.Events("eBeforeUpdate"), EventHandler(Of CancelEventArgs))
                If (ehEvent Is Nothing) Then
                    Me.Events.AddHandler("eBeforeUpdate", value)
                Else
                    Me.Events("eBeforeUpdate") = CType([Delegate].Combine(ehEvent, value), EventHandler(Of CancelEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of CancelEventArgs))
                Dim ehEvent As EventHandler(Of CancelEventArgs) = CType(Me.Events("eBeforeUpdate"), EventHandler(Of CancelEventArgs))
                If (ehEvent Is Nothing) Then
                    Me.Events.RemoveHandler("eBeforeUpdate", value)
                Else
                    Me.Events("eBeforeUpdate") = CType([Delegate].Remove(ehEvent, value), EventHandler(Of CancelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As CancelEventArgs)
                Dim ehEvent As EventHandler(Of CancelEventArgs) = CType(Me.Events("eBeforeUpdate"), EventHandler(Of CancelEventArgs))
                If Not (ehEvent Is Nothing) Then
                    ehEvent.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event
        ''' <summary>
        ''' Gate for UpdateItem: when cancelled, OnUpdate is not called and isModi keeps its value.
        ''' </summary>
        Protected Overridable Function OnBeforeUpdate() As Boolean Implements IDataCRUDEvents.OnBeforeUpdate
            Dim boReturn As Boolean

            If (Not (Me.Events("eBeforeUpdate")) Is Nothing) Then
                Dim e As New CancelEventArgs
                RaiseEvent eBeforeUpdate(Me, e)
                boReturn = Not (e.Cancel)
            Else
                boReturn = True
            End If

            Return (boReturn)
        End Function

        ''' <summary>
        ''' Proprietà di stato live della modifica
        ''' </summary>
        Public Custom Event eIsModiChanged As EventHandler(Of EventArgs) Implements IDataCRUDEvents.eIsModiChanged
            AddHandler(value As EventHandler(Of EventArgs))
                ' Same key-based handler storage as eSyncExternal, under the key "eIsModiChanged".
                Dim ehEvent As EventHandler(Of EventArgs) = CType(Me.Events("eIsModiChanged"), EventHandler(Of EventArgs))
                If (ehEvent Is Nothing) Then
                    Me.Events.AddHandler("eIsModiChanged", value)
                Else
                    Me.Events("eIsModiChanged") = CType([Delegate].Combine(ehEvent, value), EventHandler(Of EventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of EventArgs))
                Dim ehEvent As EventHandler(Of EventArgs) = CType(Me.Events("eIsModiChanged"), EventHandler(Of EventArgs))
                If (ehEvent Is Nothing) Then
                    Me.Events.RemoveHandler("eIsModiChanged", value)
                Else
                    Me.Events("eIsModiChanged") = CType([Delegate].Remove(ehEvent, value), EventHandler(Of EventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
                Dim ehEvent As EventHandler(Of EventArgs) = CType(Me.Events("eIsModiChanged"), EventHandler(Of EventArgs))
                If Not (ehEvent Is Nothing) Then
                    ehEvent.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event
        ''' <summary>
        ''' Notification only, with no cancel result; raised after a cell edit finishes, after a row
        ''' is removed, and at the end of every UpdateItem attempt.
        ''' </summary>
        Protected Overridable Sub OnIsModiChanged() Implements IDataCRUDEvents.OnIsModiChanged
            If (Not (Me.Events("eIsModiChanged")) Is Nothing) Then
                RaiseEvent eIsModiChanged(Me, EventArgs.Empty)
            End If
        End Sub

        ''' <summary>
        ''' Creazione di una nuova riga legata al documento corrente
        ''' </summary>
        Protected Overridable Function OnNewItem() As Boolean Implements IDataCRUDEvents.OnNewItem
            ' Needs both a parent document and a context; with either missing, no entity is
            ' created and False is returned.
            Dim boReturn As Boolean = False

            ' Uses the non-short-circuit And, so both Is Nothing tests are always evaluated; both
            ' are plain reference checks.
            If (Not (Me.CurrentParent Is Nothing) And Not (Me.Context Is Nothing)) Then
                Dim dbSet As DbSet(Of TEntityRows) = Me.Context.Set(Of TEntityRows)()
                Dim iRowCount As Integer = Me.Items.Count + 1
                ' The new row gets a fresh GUID plus both the parent key and the parent
                ' navigation, so it passes the model filter for the current document.
                Dim item As New TEntityRows With {.GUID = Guid.NewGuid, .GUIDP_Doc = Me.CurrentParent.GUID, .Doc = Me.CurrentParent}

                ' Adding to the DbSet puts the entity in the Added state and also places it in
                ' dbSet.Local, which is where proGetBindingList later reads it from.
                dbSet.Add(item)
                ' Setting Current here is what lets the caller's OnAfterNewItem(Me.Current) hand
                ' the new row to the after-new handlers.
                Me.Current = item
                boReturn = True
            End If

            Return boReturn
        End Function

        ''' <summary>
        ''' Caricamento dal database delle righe del documento corrente
        ''' </summary>
        Protected Overridable Function OnSync() As Boolean Implements IDataCRUDEvents.OnSync
            ' The per-GUID record short-circuits the query: if this parent was loaded before, True
            ' is returned without touching the database.
            Dim boReturn As Boolean = Me.isSync(Me.CurrentParent.GUID)

            If (Not boReturn) Then
                Dim dbSet As DbSet(Of TEntityRows) = Me.Context.Set(Of TEntityRows)()

                ' QueryableExtensions.Load runs the query and attaches the results to the context,
                ' filling dbSet.Local; no list is returned, and the Localizzazione ordering
                ' applies only to the query.
                System.Data.Entity.QueryableExtensions.Load(From item In dbSet _
                                                            Select item _
                                                            Where item.GUIDP_Doc = Me.CurrentParent.GUID _
                                                            Order By item.Localizzazione)

                ' dbSet.Local holds every tracked row of this type, including rows of other
                ' documents loaded earlier, so the count is not limited to this parent.
                If (dbSet.Local.Count > 0) Then
                    boReturn = True
                End If

                ' The GUID is recorded even when no rows came back; for example, a document with
                ' no rows returns False on the first Sync (if nothing else is tracked) and True on
                ' the next call, because the cached check then skips the query.
                Me.isSync(Me.CurrentParent.GUID) = True
            End If

            Return boReturn
        End Function

        ''' <summary>
        ''' Aggiornamento su database
        ''' </summary>
        Protected Overridable Function OnUpdate() As Boolean Implements IDataCRUDEvents.OnUpdate
            ' In this class nothing is saved and False is returned; UpdateItem reads False as not
            ' saved and keeps isModi True.
            Return False
        End Function

        ''' <summary>
        ''' Evento di creazione di una nuova riga
        ''' </summary>
        Public Custom Event eAfterNewItem As EventHandler(Of CancelEventArgs(Of TEntityRows)) Implements IDataCRUDEvents(Of TEntityRows).eAfterNewItem
            AddHandler(value As EventHandler(Of CancelEventArgs(Of TEntityRows)))
                ' Same key-based handler storage as eSyncExternal, under the key "eAfterNewItem".
                Dim ehEvent As EventHandler(Of CancelEventArgs(Of TEntityRows)) = CType(Me.Events("eAfterNewItem"), EventHandler(Of CancelEventArgs(Of TEntityRows)))
                If (ehEvent Is Nothing) Then
                    Me.Events.AddHandler("eAfterNewItem", value)
                Else
                    Me.Events("eAfterNewItem") = CType([Delegate].Combine(ehEvent, value), EventHandler(Of CancelEventArgs(Of TEntityRows)))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of CancelEventArgs(Of TEntityRows)))
                Dim ehEvent As EventHandler(Of CancelEventArgs(Of TEntityRows)) = CType(Me.Events("eAfterNewItem"), EventHandler(Of CancelEventArgs(Of TEntityRows)))
                If (ehEvent Is Nothing) Then
                    Me.Events.RemoveHandler("eAfterNewItem", value)
                Else
                    Me.Events("eAfterNewItem") = CType([Delegate].Remove(ehEvent, value), EventHandler(Of CancelEventArgs(Of TEntityRows)))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As CancelEventArgs(Of TEntityRows))
                Dim ehEvent As EventHandler(Of CancelEventArgs(Of TEntityRows)) = CType(Me.Events("eAfterNewItem"), EventHandler(Of CancelEventArgs(Of TEntityRows)))
                If Not (ehEvent Is Nothing) Then
                    ehEvent.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event
        ''' <summary>
        ''' Handlers receive the row in the event args and can veto the creation by setting Cancel,
        ''' after the entity is already in the context.
        ''' </summary>
        Protected Overridable Function OnAfterNewItem(item As TEntityRows) As Boolean Implements IDataCRUDEvents(Of TEntityRows).OnAfterNewItem
            Dim boReturn As Boolean

            If (Not (Me.Events("eAfterNewItem")) Is Nothing) Then
                Dim e As New CancelEventArgs(Of TEntityRows)(item)
                RaiseEvent eAfterNewItem(Me, e)
                boReturn = (Not (e.Cancel))
            Else
                boReturn = True
            End If

            Return boReturn
        End Function

        ''' <summary>
        ''' Evento di sincronizzazione dell'intera lista con il database
        ''' </summary>
        Public Custom Event eAfterSync As EventHandler(Of CancelEventArgs(Of TEntityRows)) Implements IDataCRUDEvents(Of TEntityRows).eAfterSync
            AddHandler(value As EventHandler(Of CancelEventArgs(Of TEntityRows)))
                ' Same key-based handler storage as eSyncExternal, under the key "eAfterSync".
                Dim ehEvent As EventHandler(Of CancelEventArgs(Of TEntityRows)) = CType(Me.Events("eAfterSync"), EventHandler(Of CancelEventArgs(Of TEntityRows)))
                If (ehEvent Is Nothing) Then
                    Me.Events.AddHandler("eAfterSync", value)
                Else
                    Me.Events("eAfterSync") = CType([Delegate].Combine(ehEvent, value), EventHandler(Of CancelEventArgs(Of TEntityRows)))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of CancelEventArgs(Of TEntityRows)))
                Dim ehEvent As EventHandler(Of CancelEventArgs(Of TEntityRows)) = CType(Me.Events("eAfterSync"), EventHandler(Of CancelEventArgs(Of TEntityRows)))
                If (ehEvent Is Nothing) Then
                    Me.Events.RemoveHandler("eAfterSync", value)
                Else
                    Me.Events("eAfterSync") = CType([Delegate].Remove(ehEvent, value), EventHandler(Of CancelEventArgs(Of TEntityRows)))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As CancelEventArgs(Of TEntityRows))
                Dim ehEvent As EventHandler(Of CancelEventArgs(Of TEntityRows)) = CType(Me.Events("eAfterSync"), EventHandler(Of CancelEventArgs(Of TEntityRows)))
                If Not (ehEvent Is Nothing) Then
                    ehEvent.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event
        ''' <summary>
        ''' Sync passes Me.Current as it was before rebinding, so handlers may receive a row of the
        ''' previous document or Nothing.
        ''' </summary>
        Protected Overridable Function OnAfterSync(item As TEntityRows) As Boolean Implements IDataCRUDEvents(Of TEntityRows).OnAfterSync
            Dim boReturn As Boolean

            If (Not (Me.Events("eAfterSync")) Is Nothing) Then
                Dim e As New CancelEventArgs(Of TEntityRows)(item)
                RaiseEvent eAfterSync(Me, e)
                boReturn = (Not (e.Cancel))
            Else
                boReturn = True
            End If

            Return boReturn
        End Function

        ''' <summary>
        ''' Aggiornamento su database della riga
        ''' </summary>
        Public Custom Event eAfterUpdate As EventHandler(Of CancelEventArgs(Of TEntityRows)) Implements IDataCRUDEvents(Of TEntityRows).eAfterUpdate
            AddHandler(value As EventHandler(Of CancelEventArgs(Of TEntityRows)))
                ' Same key-based handler storage as eSyncExternal, under the key "eAfterUpdate".
                Dim ehEvent As EventHandler(Of CancelEventArgs(Of TEntityRows)) = CType(Me.Events("eAfterUpdate"), EventHandler(Of CancelEventArgs(Of TEntityRows)))
                If (ehEvent Is Nothing) Then
                    Me.Events.AddHandler("eAfterUpdate", value)
                Else
                    Me.Events("eAfterUpdate") = CType([Delegate].Combine(ehEvent, value), EventHandler(Of CancelEventArgs(Of TEntityRows)))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of CancelEventArgs(Of TEntityRows)))
                Dim ehEvent As EventHandler(Of CancelEventArgs(Of TEntityRows)) = CType(Me.Events("eAfterUpdate"), EventHandler(Of CancelEventArgs(Of TEntityRows)))
                If (ehEvent Is Nothing) Then
                    Me.Events.RemoveHandler("eAfterUpdate", value)
                Else
                    Me.Events("eAfterUpdate") = CType([Delegate].Remove(ehEvent, value), EventHandler(Of CancelEventArgs(Of TEntityRows)))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As CancelEventArgs(Of TEntityRows))
                Dim ehEvent As EventHandler(Of CancelEventArgs(Of TEntityRows)) = CType(Me.Events("eAfterUpdate"), EventHandler(Of CancelEventArgs(Of TEntityRows)))
                If Not (ehEvent Is Nothing) Then
                    ehEvent.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event
        ''' <summary>
        ''' A cancelled after-update hook makes UpdateItem set isModi back to True, so the row is
        ''' again reported as unsaved.
        ''' </summary>
        Protected Overridable Function OnAfterUpdate(item As TEntityRows) As Boolean Implements IDataCRUDEvents(Of TEntityRows).OnAfterUpdate
            Dim boReturn As Boolean

            If (Not (Me.Events("eAfterUpdate")) Is Nothing) Then
                Dim e As New CancelEventArgs(Of TEntityRows)(item)
                RaiseEvent eAfterUpdate(Me, e)
                boReturn = (Not (e.Cancel))
            Else
                boReturn = True
            End If

            Return boReturn
        End Function

#End Region 'IDataCRUDEvents


#Region " IDataCRUDOperations "

        ''' <summary>
        ''' Proprietà abilitazione della form
        ''' </summary>
        Public Overridable Property isInit() As Boolean Implements IDataCRUDOperations.isInit
            Get
                ' Set by Init from the result of OnSyncExternal; reset only by
                ' InitializeCRUDOperations.
                Return (boIsInit)
            End Get
            Protected Set(value As Boolean)
                boIsInit = value
            End Set
        End Property

        ''' <summary>
        ''' Proprietà di creazione di una nuova riga
        ''' </summary>
        Public Overridable Property isNew() As Boolean Implements IDataCRUDOperations.isNew
            Get
                Return (boIsNew)
            End Get
            Protected Set(value As Boolean)
                boIsNew = value
            End Set
        End Property

        ''' <summary>
        ''' Proprietà di sincronizzazione dell'intera lista con il database
        ''' </summary>
        Public Overridable Property isSync() As Boolean Implements IDataCRUDOperations.isSync
            Get
                ' Unlike isSync(Guid), this is the grid-level binding flag; the CurrentParent
                ' setter clears it when the parent object changes.
                Return (boIsSync)
            End Get
            Protected Set(value As Boolean)
                boIsSync = value
            End Set
        End Property

        ''' <summary>
        ''' Proprietà di aggiornamento su database della riga
        ''' </summary>
        Public Overridable Property isModi() As Boolean Implements IDataCRUDOperations.isModi
            Get
                Return (boIsModi)
            End Get
            Protected Set(value As Boolean)
                boIsModi = value
            End Set
        End Property

        ''' <summary>
        ''' Proprietà di cancellazione su database della riga
        ''' </summary>
        Public Overridable Property isDel() As Boolean Implements IDataCRUDOperations.isDel
            Get
                Return (boIsDel)
            End Get
            Protected Set(value As Boolean)
                boIsDel = value
            End Set
        End Property

        ''' <summary>
        ''' Inizializzazione della Form
        ''' </summary>
        Public Overridable Function Init() As Boolean Implements IDataCRUDOperations.Init
            ' Setup runs until OnSyncExternal lets it through. If a handler cancels, isInit stays
            ' False and the next Init call repeats all of it; the handlers are removed first so
            ' they are attached once.
            If (Not (Me.isInit)) Then
                '' attacca gli eventi custom
                RemoveHandler Me.CellEditStarting, AddressOf Me.Me_CellEditStarting
                ' Each handler is removed before it is added, so repeated Init calls do not attach
                ' the same edit handler twice.
                RemoveHandler Me.CellEditFinishing, AddressOf Me.Me_CellEditFinishing
                AddHandler Me.CellEditStarting, AddressOf Me.Me_CellEditStarting
                AddHandler Me.CellEditFinishing, AddressOf Me.Me_CellEditFinishing

                Me.OwnerDraw = True
                Me.RowHeight = 26
                ' Both image lists come from the shared icon manager, sized 24x24 for small icons
                ' and 48x48 for large ones.
                Me.SmallImageList = Jallavik.Framework.UI.Icons.absIconManager.Current.Library(Jallavik.Framework.UI.Icons.enIconSize.Size24x24)
                Me.LargeImageList = Jallavik.Framework.UI.Icons.absIconManager.Current.Library(Jallavik.Framework.UI.Icons.enIconSize.Size48x48)
                Me.CellEditActivation = CellEditActivateMode.SingleClick
                Me.BorderStyle = BorderStyle.None
                Me.UseFiltering = True
                ' The control acts as its own filter, so IModelFilterFilter decides which rows of
                ' the bound list are visible.
                Me.ModelFilter = Me
                Me.ColumnRadioVisible = False
                Me.ColumnIconVisible = True
                ' Text shown by the list view when no row is visible after filtering.
                Me.EmptyListMsg = Framework.App.BaseApp.GetString("Nessuna riga presente")

                '' carica il layout corretto
                Me.LoadLayout(Me.DefaultTableLayout)

                '' chiama l'evento esterno
                Me.isInit = Me.OnSyncExternal
            End If
            Return (Me.isInit)
        End Function

        ''' <summary>
        ''' Inserimento di una nuova riga
        ''' </summary>
        Public Overridable Function NewItem() As Boolean Implements IDataCRUDOperations.NewItem
            ' Without a parent or context, False is returned at once and the grid's data source is
            ' left untouched.
            If (Not (Me.CurrentParent Is Nothing) AndAlso Not (Me.Context Is Nothing)) Then
                Dim bsItem As BindingList(Of TEntityRows) = Nothing

                Try
                    ' Reset before the chain so any failure, cancel or exception leaves isNew
                    ' False.
                    Me.isNew = False
                    ' Order matters: isInit is checked first, then the before hook may veto,
                    ' OnNewItem adds the entity and sets Current, and the after hook receives that
                    ' new row.
                    If (Me.isInit AndAlso Me.OnBeforeNewItem AndAlso Me.OnNewItem AndAlso Me.OnAfterNewItem(Me.Current)) Then
                        bsItem = Me.proGetBindingList
                        Me.isNew = Not (bsItem Is Nothing)
                    End If
                Catch ex As Exception
                    Me.isNew = False
                    ' Exceptions are logged and not rethrown; the caller only sees a False result.
                    Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
                Finally
                    ' On failure the grid is unbound entirely, so even previously shown rows
                    ' disappear until the next Sync.
                    If (Me.isNew) Then
                        Me.SetDataSource(bsItem)
                        ' Selects the last row of the binding list, where the entity just added to
                        ' dbSet.Local is expected to appear.
                        Me.Current = bsItem.LastOrDefault
                    Else
                        Me.SetDataSource(Nothing)
                        Me.Current = Nothing
                    End If
                End Try
            Else
                Return (False)
            End If

            Return (Me.isNew)
        End Function

        ''' <summary>
        ''' Sincronizzazione con il database dell'intera lista
        ''' </summary>
        Public Overridable Function Sync() As Boolean Implements IDataCRUDOperations.Sync
            ' Once bound, Sync does nothing and returns True until CurrentParent changes or isSync
            ' is cleared.
            If (Not (Me.isSync)) Then
                If Not (Me.CurrentParent Is Nothing) AndAlso Not (Me.Context Is Nothing) Then
                    Dim bsItem As BindingList(Of TEntityRows) = Nothing

                    Try
                        ' OnSync may skip the database because of the per-GUID cache, but the grid
                        ' is still rebound from dbSet.Local, so switching back to an already
                        ' loaded document costs no query.
                        If (Me.isInit AndAlso Me.OnBeforeSync AndAlso Me.OnSync AndAlso Me.OnAfterSync(Me.Current)) Then
                            bsItem = Me.proGetBindingList
                            ' A successful chain still fails if dbSet.Local is empty, because
                            ' proGetBindingList then returns Nothing.
                            Me.isSync = Not (bsItem Is Nothing)
                        End If
                    Catch ex As Exception
                        Me.isSync = False
                        Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
                    Finally
                        If (Me.isSync) Then
                            Me.SetDataSource(bsItem)
                            ' After a successful sync, the first row of the bound list becomes
                            ' Current.
                            Me.Current = bsItem.FirstOrDefault
                        Else
                            Me.SetDataSource(Nothing)
                            Me.Current = Nothing
                        End If
                    End Try
                Else
                    ' Missing parent or context leaves the grid unbound for sync purposes; the
                    ' data source itself is not changed here.
                    Me.isSync = False
                End If
            End If

            Return (Me.isSync)
        End Function

        ''' <summary>
        ''' Aggiornamento su database della riga
        ''' </summary>
        ''' <remarks>
        ''' - Se ritorna true allora i dati sono stati correttamente salvati su database
        ''' - Se ritorna false allora o non ci sono dati da salvare o si è verificato un errore in fase di Save DataBase
        ''' </remarks>
        Public Overridable Function UpdateItem() As Boolean Implements IDataCRUDOperations.UpdateItem
            ' Runs only when initialised and there is a pending change; otherwise it just reports
            ' Not isModi, which is True when nothing is pending.
            If (Me.isInit AndAlso Me.isModi) Then
                Try
                    If (Me.OnBeforeUpdate) Then
                        ' Example: the before hook passes and OnUpdate returns True, so isModi
                        ' becomes False; with this class's OnUpdate returning False, isModi stays
                        ' True and UpdateItem returns False.
                        Me.isModi = Not (Me.OnUpdate)
                    End If
                Catch ex As Exception
                    Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
                Finally
                    ' Listeners are notified whether the save worked, failed or threw.
                    Me.OnIsModiChanged()

                    If (Not (Me.isModi)) Then
                        ' The after hook runs only after a successful save; if it cancels, isModi
                        ' flips back to True and UpdateItem returns False.
                        Me.isModi = Not (Me.OnAfterUpdate(Me.Current))
                    End If
                End Try
            End If

            Return (Not Me.isModi)
        End Function

        ''' <summary>
        ''' Inizializza tutte le variabili protette di utilizzo del CRUD
        ''' </summary>
        Protected Sub InitializeCRUDOperations()
            ' Clears the initialisation and sync state so Init and Sync run their full paths
            ' again; boIsNew is not touched.
            Me.boIsInit = False
            Me.boIsSync = False
            Me.boIsModi = False
            Me.boIsDel = False
        End Sub

#End Region 'IDataCRUDOperations


#Region " Proprietà e costruttori "

        ''' <summary>
        ''' Variabili private
        ''' </summary>
        Private sDefaultTableLayout As String
        ''' <summary>
        ''' The document whose rows are shown; compared by reference in its setter.
        ''' </summary>
        Private cCurrentParent As TEntityParent
        ''' <summary>
        ''' GUIDs of parents whose rows were already loaded by OnSync; stays Nothing until the first
        ''' successful load.
        ''' </summary>
        Private lisSyncGuid As List(Of Guid)

        ''' <summary>
        ''' Default Table Layout
        ''' </summary>
        <ComponentModel.Browsable(False)>
        <ComponentModel.Localizable(False)>
        <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
        Public Overridable Property DefaultTableLayout As String
            Get
                ' Computed lazily on the first read while the field is empty; the constructor sets
                ' it to String.Empty, so the first read derives it from the entity's table name.
                If (String.IsNullOrEmpty(Me.sDefaultTableLayout)) Then
                    Me.sDefaultTableLayout = ContextExtensions.GetTableName(Of TEntityRows)(Me.Context)
                    ' Strips the schema prefix and brackets and appends ".DOC"; for example, if
                    ' the table name comes back as "[dbo].[Rows]", the layout name is "Rows.DOC".
                    Me.sDefaultTableLayout = (Me.sDefaultTableLayout.Replace("[dbo].", String.Empty).Replace("[", String.Empty).Replace("]", String.Empty)) & ".DOC"
                End If
                Return (Me.sDefaultTableLayout)
            End Get
            Set(value As String)
                Me.sDefaultTableLayout = value
            End Set
        End Property


        ''' <summary>
        ''' Funzioni di accesso alla proprietà CurrentParent
        ''' </summary>
        <Browsable(False)>
        <Localizable(False)>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Overridable Property CurrentParent As TEntityParent
            Get
                Return (Me.cCurrentParent)
            End Get
            Set(value As TEntityParent)
                ' Reference comparison: assigning the same object keeps the sync state, while any
                ' other object, including Nothing, clears isSync so the next Sync rebinds.
                If Not (Me.cCurrentParent Is value) Then
                    Me.cCurrentParent = value
                    Me.isSync = False
                End If
            End Set
        End Property

        ''' <summary>
        ''' flag di validazione dell'indicizzazione della lista (per singolo documento)
        ''' </summary>
        <Browsable(False)>
        <Localizable(False)>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Overridable Property isSync(gGUID As Guid) As Boolean
            Get
                ' Reports False while the list is Nothing or empty, so nothing counts as loaded
                ' before the first sync.
                Dim boReturn As Boolean = False

                If ((Not Me.lisSyncGuid Is Nothing) AndAlso (Me.lisSyncGuid.Count > 0)) Then
                    boReturn = Me.lisSyncGuid.Contains(gGUID)
                End If

                Return boReturn
            End Get
            Protected Set(value As Boolean)
                ' Setting True appends the GUID and creates the list on first use; OnSync sets it
                ' only after checking the GUID is absent, which avoids duplicates.
                If value Then
                    If Me.lisSyncGuid Is Nothing Then
                        Me.lisSyncGuid = New List(Of Guid) From {gGUID}
                    Else
                        Me.lisSyncGuid.Add(gGUID)
                    End If
                Else
                    ' Setting False removes one occurrence of the GUID, so the next OnSync for
                    ' that parent queries the database again.
                    If ((Not Me.lisSyncGuid Is Nothing) AndAlso Me.lisSyncGuid.Contains(gGUID)) Then
                        Me.lisSyncGuid.Remove(gGUID)
                    End If
                End If
            End Set
        End Property


        ''' <summary>
        ''' Costruttore di default
        ''' </summary>
        ''' <remarks>
        ''' Inizializza le variabili
        ''' </remarks>
        Public Sub New()
            '' chiamata al costruttore della classe base
            MyBase.New()

            '' inizializza le variabili
            Me.sDefaultTableLayout = String.Empty
            ' The constructor starts with no parent and no loaded GUIDs, so Sync and NewItem fail
            ' until CurrentParent is assigned.
            Me.cCurrentParent = Nothing
            Me.lisSyncGuid = Nothing

            '' inizializzazione delle variabili per il CRUD
            Me.InitializeCRUDOperations()
        End Sub

        ''' <summary>
        ''' Crea una funzione di filtro per visualizzare solo le voci del documento corrente
        ''' </summary>
        Protected Overridable Function IModelFilterFilter(modelObject As Object) As Boolean Implements IModelFilter.Filter
            Dim bReturn As Boolean = False

            ' Visible only when a parent is set and the object is a row whose GUIDP_Doc equals the
            ' parent's GUID; this hides the other documents' rows that dbSet.Local also holds.
            If Not (Me.CurrentParent Is Nothing) AndAlso Not (modelObject Is Nothing) AndAlso TypeOf (modelObject) Is TEntityRows AndAlso ((CType(modelObject, TEntityRows)).GUIDP_Doc = Me.CurrentParent.GUID) Then
                bReturn = True
            End If

            Return bReturn
        End Function

#End Region 'Proprietà e costruttori


#Region " Property accessor "

        ''' <summary>
        ''' Override base che personalizza l'aggiornamento su database
        ''' </summary>
        Public Overrides Sub FinishCellEdit()
            ' Only an active edit is committed; the modification notice is raised only in that
            ' case, after the base class has finished the edit.
            If (Me.IsCellEditing) Then
                MyBase.FinishCellEdit()
                Me.OnIsModiChanged()
            End If
        End Sub

#End Region 'Property accessor


#Region " Protected functions "

        ''' <summary>
        ''' Genera la nuova BindingList a partire da quella di base
        ''' </summary>
        Protected Overridable Function proGetBindingList() As BindingList(Of TEntityRows)
            Dim bs As BindingList(Of TEntityRows) = Nothing
            ' The binding list is built from dbSet.Local, so it reflects every tracked entity of
            ' this type that is not deleted, across all documents, and the model filter narrows
            ' what is shown.
            Dim dbSet As DbSet(Of TEntityRows) = Me.Context.Set(Of TEntityRows)()

            ' Nothing is returned when no entity is tracked; callers treat Nothing as no rows and
            ' either fail or unbind.
            If (dbSet.Local.Count > 0) Then
                ' ToBindingList from System.Data.Entity gives a BindingList kept in step with
                ' Local, so later Add and Remove calls on the DbSet show up in the grid.
                bs = dbSet.Local.ToBindingList

                If bs IsNot Nothing AndAlso bs.Count = 0 Then

                    bs = Nothing
                End If
            End If

            Return bs
        End Function

        ''' <summary>
        ''' Only Date values are reformatted, to the current culture's short date form; all other
        ''' types keep the default text.
        ''' </summary>
        Private Sub Me_CustomAspectToStringConverting(sender As Object, e As DataListViewValueCancelEventArgs(Of TEntityRows, adrman)) Handles MyBase.CustomAspectToStringConverting
            If (Not e.Value Is Nothing) Then
                Try
                    If (TypeOf e.Value Is Date) Then
                        e.Format = CType(e.Value, Date).ToShortDateString
                    End If
                Catch ex As Exception
                    Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
                End Try
            End If
        End Sub

        Private Sub Me_CellEditStarting(sender As Object, e As CellEditEventArgs)
            Dim oRecord As Object = e.RowObject
            Dim sColumn As String = e.Column.AspectName

            ' The column's tooltip text is logged at Info level each time an edit starts.
            Framework.App.BaseApp.Current.GlobalLogger.AppendLine("Indicate", enGlobalLoggerSeverity.Info, e.Column.ToolTipText)

            Select Case sColumn
                Case "StatoFisico"
                    Dim comboTutti As New ComboBox
                    Dim bindsourceTutti As New BindingSource

                    ' The editor list comes from the "adrStatoFisicoEsenzione" table of the app's
                    ' locale data set, and its position is moved to the row whose DS column
                    ' matches the cell's current value.
                    bindsourceTutti.DataMember = "adrStatoFisicoEsenzione"
                    bindsourceTutti.DataSource = Framework.App.BaseApp.Current.LocaleDataSet
                    bindsourceTutti.Position = bindsourceTutti.Find("DS", e.Value)

                    comboTutti.Bounds = e.CellBounds
                    comboTutti.DropDownStyle = ComboBoxStyle.DropDownList
                    comboTutti.DataSource = bindsourceTutti
                    comboTutti.DisplayMember = "DS"
                    ' Display and value both use DS, which is the text CellEditFinishing writes
                    ' back into the cell.
                    comboTutti.ValueMember = "DS"

                    e.Control = comboTutti
                Case "Firma"
                    Dim comboTutti As New ComboBox

                    ' Lists consultants whose Stato is Nothing or "ABI" and whose Cognome is set,
                    ' sorted by surname and shown as "Cognome Nome", or just Cognome when Nome is
                    ' Nothing.
                    comboTutti.Items.AddRange((From consulente In Me.Context.Consulente _
                                               Where (consulente.Stato Is Nothing OrElse consulente.Stato = "ABI") AndAlso (consulente.Cognome Is Nothing) = False _
                                               Order By consulente.Cognome _
                                               Select If(consulente.Nome Is Nothing, consulente.Cognome, (consulente.Cognome & " " & consulente.Nome))).ToArray)
                    comboTutti.Bounds = e.CellBounds
                    ' Setting Text shows the current value even when it is not one of the listed
                    ' names; CellEditFinishing reads Text, not the selection.
                    comboTutti.Text = e.Value

                    e.Control = comboTutti
                Case "QTA"
                    Dim nmQta As New NumericUpDown()
                    ' Quantity editor allows three decimals from 0 to 9999999.999; the cell value
                    ' must lie in that range, since NumericUpDown.Value rejects values outside
                    ' Minimum..Maximum.
                    nmQta.DecimalPlaces = 3
                    nmQta.Minimum = 0
                    nmQta.Maximum = 9999999.999D
                    nmQta.ThousandsSeparator = True
                    nmQta.TextAlign = HorizontalAlignment.Right
                    nmQta.Bounds = e.CellBounds
                    nmQta.Value = e.Value

                    e.Control = nmQta
                ' Other columns keep the editor that the list view would create by default.
                Case Else
            End Select

        End Sub

        Private Sub Me_CellEditFinishing(sender As Object, e As CellEditEventArgs)
            Dim oRecord As Object
            Dim sColumn As String

            ' A cancelled edit keeps the old value, so no conversion or side effects run.
            If (Not e.Cancel) Then
                oRecord = e.RowObject
                sColumn = e.Column.AspectName
                Select Case sColumn
                    Case "StatoFisico"
                        Dim cbStatoFisico As ComboBox

                        cbStatoFisico = e.Control
                        ' With no selection the cell becomes an empty string.
                        If (cbStatoFisico.SelectedItem Is Nothing) Then
                            e.NewValue = String.Empty
                        Else
                            If (TypeOf cbStatoFisico.SelectedItem Is DataRowView) Then
                                Dim row As DataRow = CType(cbStatoFisico.SelectedItem, DataRowView).Row

                                ' The DS text becomes the cell value, and for DocEsenzione rows
                                ' the UMci and UMds columns of the same lookup row are copied into
                                ' UMCI and UMDS.
                                e.NewValue = row("DS").ToString
                                If (Not (oRecord Is Nothing) AndAlso TypeOf oRecord Is DocEsenzione) Then
                                    CType(oRecord, DocEsenzione).UMCI = row("UMci").ToString
                                    CType(oRecord, DocEsenzione).UMDS = row("UMds").ToString
                                End If
                            End If
                        End If
                    Case "Firma"
                        Dim cbFirma As ComboBox
                        Dim sVal As String

                        cbFirma = e.Control
                        sVal = cbFirma.Text
                        ' The name is cut to 200 characters: a 250-character text keeps its first
                        ' 200, and a 199-character text is kept whole.
                        If (sVal.Length < 200) Then
                            e.NewValue = sVal
                        Else
                            e.NewValue = sVal.Substring(0, 200)
                        End If
                    Case Else
                        Try
                            ' Other columns are converted to the column's DataType; if the
                            ' conversion throws, the previous value e.Value is kept instead.
                            e.NewValue = CTypeDynamic(e.NewValue, e.Column.DataType)
                        Catch ex As Exception
                            e.NewValue = e.Value
                        End Try
                End Select
            End If
        End Sub

#End Region 'Protected functions


#Region " IGrdDocRelazionePageOperations "

        ''' <summary>
        ''' Inserimento di una nuova riga nel documento corrente
        ''' </summary>
        Public Overridable Function NewRow() As Boolean Implements IGrdDocRelazionePageOperations.NewRow
            ' Same chain as NewItem, but the current binding list is taken first, so a cancelled
            ' or failed creation keeps the existing rows shown instead of clearing the grid.
            If (Not (Me.CurrentParent Is Nothing) AndAlso Not (Me.Context Is Nothing)) Then
                Dim bsItem As BindingList(Of TEntityRows) = Me.proGetBindingList

                Try
                    Me.isNew = False
                    If (Me.isInit AndAlso Me.OnBeforeNewItem AndAlso Me.OnNewItem AndAlso Me.OnAfterNewItem(Me.Current)) Then
                        bsItem = Me.proGetBindingList
                        Me.isNew = Not (bsItem Is Nothing)
                    End If
                Catch ex As Exception
                    Me.isNew = False
                    Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
                Finally
                    ' Binds whenever a list exists, even when isNew is False; the return value
                    ' still reports only whether a row was created.
                    If Not (bsItem Is Nothing) Then
                        Me.SetDataSource(bsItem)
                        Me.Current = bsItem.LastOrDefault
                    Else
                        Me.SetDataSource(Nothing)
                        Me.Current = Nothing
                    End If
                End Try
            Else
                Return (False)
            End If

            Return (Me.isNew)
        End Function

        ''' <summary>
        ''' Removes the selected row from the context and rebinds from dbSet.Local; it returns True
        ''' only when a row was selected and removed without an exception.
        ''' </summary>
        Public Overridable Function RemoveRow() As Boolean Implements IGrdDocRelazionePageOperations.RemoveRow
            '' ogni override dovrebbe gestire:
            ''
            '' il Bind con il database
            '' il ripristino del curento

            '' prepara la variabile di ritorno
            Dim boReturn As Boolean = False
            Dim bsItem As BindingList(Of TEntityRows) = Nothing

            Try
                '' verifica con ObjectListView lo stato del record da eliminare:
                Me.FinishCellEdit()

                If (Me.SelectedIndex >= 0) Then
                    Dim item As TEntityRows = Me.ObjectToEntityBase(Me.SelectedIndex)

                    ' Removing through the DbSet takes the entity out of dbSet.Local, so the
                    ' rebound list no longer contains it.
                    Me.Context.Set(Of TEntityRows).Remove(item)
                    Me.OnIsModiChanged()
                    boReturn = True
                End If

                '' aggiorna lo stato di sincronizzazione solo se l'operazione ha successo affinchè successivamente possa riaggiornare la lista
                If (boReturn) Then
                    bsItem = Me.proGetBindingList
                End If

            Catch ex As Exception
                boReturn = False
                Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
            Finally
                '' verifica la necessità di ricalcolo della grid
                If (Not (bsItem Is Nothing) AndAlso bsItem.Count > 0) Then
                    Me.SetDataSource(bsItem)

                    If (Me.Items.Count > 0) Then
                        Me.SelectedIndex = 0
                        Me.Current = Me.ObjectToEntityBase(Me.SelectedIndex)
                    End If
                End If
            End Try

            Return (boReturn)
        End Function

        ''' <summary>
        ''' Setta i valori di default per una nuova riga
        ''' </summary>
        Public Overridable Function SetDefaultRows() As Boolean Implements IGrdDocRelazionePageOperations.SetDefaultRows
            ' No defaults are applied in this class and False is returned; a derived grid provides
            ' the real behaviour.
            Return False
        End Function

#End Region 'IGrdDocRelazionePageOperations


    End Class
#End Region 'Class ucGrdDocRows

End Namespace
