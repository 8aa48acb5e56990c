' Shows the page rows of one parent document in an editable ObjectListView grid, backed by an
' Entity Framework DbContext. Callers set CurrentParent, call Init, and then call Sync to load
' rows. NewItem, NewRow, RemoveRow and SetDefaultRows change the rows tracked in the context's
' local set, and then rebind the grid to a binding list over that set. Each CRUD step runs a chain
' of before, core and after hooks; these are raised through custom events kept in the component's
' Events list, so any subscriber can veto a step. A model filter shows only rows whose GUIDP_Doc
' matches the current parent, and cell editing swaps in per-column combo boxes and numeric editors
' that validate or truncate values on commit.
Imports System.ComponentModel
Imports System.Data.Entity
Imports BrightIdeasSoftware
Imports Jallavik.ADR.App
Imports Jallavik.ADR.Core.UI.Interfaces
Imports Jallavik.ADR.Datasets
Imports Jallavik.ADR.Datasets.adrdataDataSetTableAdapters
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports Jallavik.ADR.UI
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.UI.List.Events


Namespace Core.UI.Grid
''' <summary>
''' The parent type must be an entity implementing IDocumentEntity. The page type needs a
''' parameterless constructor so OnNewItem can create rows, and it exposes GUIDP_Doc, Doc and
''' Ordine, which link each row to its parent and give it a position.
''' </summary>
Public Class ucGrdDocRelazionePage(Of TEntityParent As {EntityBase, IDocumentEntity}, TEntityPage As {New, EntityBase, IDocumentPageEntity(Of TEntityParent)})
	Inherits ucDataListView(Of TEntityPage, adrman)
	Implements IDataCRUDEvents
	Implements IDataCRUDEvents(Of TEntityPage)
	Implements IDataCRUDOperations
	Implements IModelFilter
	Implements IGrdDocRelazionePageOperations

#Region "Constructors"
	''' <summary>
	''' Resets the state flags to False, so Init, Sync and UpdateItem start from an uninitialised,
	''' unsynced and unmodified state.
	''' </summary>
	Public Sub New()
		'Setup dell'engine
		Call Me.InitializeCRUDOperations()
	End Sub
#End Region

#Region "Properties"
	''' <summary>
	''' Called at the end of Init. It returns True when no handler is registered; otherwise it
	''' returns the negation of the Cancel flag left by the handlers, so any subscriber can keep the
	''' grid uninitialised.
	''' </summary>
	Protected Overridable Function OnSyncExternal() As Boolean Implements IDataCRUDEvents.OnSyncExternal
		Dim booReturn As Boolean

		' Checking the key first means the argument object is only built when someone listens, and
		' the no-listener case always counts as allowed.
		If Events("eSyncExternal") IsNot Nothing Then
			Dim eArgs As New CancelEventArgs()

			RaiseEvent eSyncExternal(Me, eArgs)
			booReturn = Not eArgs.Cancel
		Else
			booReturn = True
		End If

		Return booReturn
	End Function

	''' <summary>
	''' Handlers are stored in the Component's Events list under a string key instead of a backing
	''' delegate field; every event of this class repeats the same add, remove and raise pattern
	''' under its own key.
	''' </summary>
	Public Custom Event eSyncExternal As EventHandler(Of CancelEventArgs) Implements IDataCRUDEvents.eSyncExternal
		AddHandler(value As EventHandler(Of CancelEventArgs))
			Dim dlgHandler As EventHandler(Of CancelEventArgs) = CType(Events("eSyncExternal"), EventHandler(Of CancelEventArgs))

			If dlgHandler Is Nothing Then
				' First subscriber: this creates the entry for the key in the list.
				Events.AddHandler("eSyncExternal", value)
			Else
				' Later subscribers: the combined delegate replaces the stored one, so all
				' handlers run in subscription order when the event is raised.
				Events("eSyncExternal") = CType([Delegate].Combine(dlgHandler, value), EventHandler(Of CancelEventArgs))
			End If
		End AddHandler
		RemoveHandler(value As EventHandler(Of CancelEventArgs))
			Dim dlgHandler As EventHandler(Of CancelEventArgs) = CType(Events("eSyncExternal"), EventHandler(Of CancelEventArgs))

			If dlgHandler Is Nothing Then
				Events.RemoveHandler("eSyncExternal", value)
			Else
				' Delegate.Remove returns Nothing once the last handler is gone; that leaves the
				' key with no handler, and the On helpers then treat the event as unsubscribed.
				Events("eSyncExternal") = CType([Delegate].Remove(dlgHandler, value), EventHandler(Of CancelEventArgs))
			End If
		End RemoveHandler
		RaiseEvent(sender As Object, e As CancelEventArgs)
			Dim dlgHandler As EventHandler(Of CancelEventArgs) = CType(Events("eSyncExternal"), EventHandler(Of CancelEventArgs))

			' Raising the event with no subscribers does nothing.
			If dlgHandler IsNot Nothing Then
				dlgHandler.Invoke(sender, e)
			End If
		End RaiseEvent
	End Event

	''' <summary>
	''' Raised first by NewItem and NewRow. A subscriber that sets Cancel stops the row from being
	''' created before anything is added to the context.
	''' </summary>
	Protected Overridable Function OnBeforeNewItem() As Boolean Implements IDataCRUDEvents.OnBeforeNewItem
		Dim booReturn As Boolean

		If Events("eBeforeNewItem") IsNot Nothing Then
			Dim eArgs As New CancelEventArgs()

			RaiseEvent eBeforeNewItem(Me, eArgs)
			booReturn = Not eArgs.Cancel
		Else
			booReturn = True
		End If

		Return booReturn
	End Function

	''' <summary>
	''' Same storage pattern as eSyncExternal, under the eBeforeNewItem key.
	''' </summary>
	Public Custom Event eBeforeNewItem As EventHandler(Of CancelEventArgs) Implements IDataCRUDEvents.eBeforeNewItem
		AddHandler(value As EventHandler(Of CancelEventArgs))
			Dim dlgHandler As EventHandler(Of CancelEventArgs) = CType(Events("eBeforeNewItem"), EventHandler(Of CancelEventArgs))

			If dlgHandler Is Nothing Then
				Events.AddHandler("eBeforeNewItem", value)
			Else
				Events("eBeforeNewItem") = CType([Delegate].Combine(dlgHandler, value), EventHandler(Of CancelEventArgs))
			End If
		End AddHandler
		RemoveHandler(value As EventHandler(Of CancelEventArgs))
			Dim dlgHandler As EventHandler(Of CancelEventArgs) = CType(Events("eBeforeNewItem"), EventHandler(Of CancelEventArgs))

			If dlgHandler Is Nothing Then
				Events.RemoveHandler("eBeforeNewItem", value)
			Else
				Events("eBeforeNewItem") = CType([Delegate].Remove(dlgHandler, value), EventHandler(Of CancelEventArgs))
			End If
		End RemoveHandler
		RaiseEvent(sender As Object, e As CancelEventArgs)
			Dim dlgHandler As EventHandler(Of CancelEventArgs) = CType(Events("eBeforeNewItem"), EventHandler(Of CancelEventArgs))

			If dlgHandler IsNot Nothing Then
				dlgHandler.Invoke(sender, e)
			End If
		End RaiseEvent
	End Event

	''' <summary>
	''' First step of Sync. Cancelling it skips the database load, and Sync then leaves the grid
	''' unbound.
	''' </summary>
	Protected Overridable Function OnBeforeSync() As Boolean Implements IDataCRUDEvents.OnBeforeSync
		Dim booReturn As Boolean

		If Events("eBeforeSync") IsNot Nothing Then
			Dim eArgs As New CancelEventArgs()

			RaiseEvent eBeforeSync(Me, eArgs)
			booReturn = Not eArgs.Cancel
		Else
			booReturn = True
		End If

		Return booReturn
	End Function

	Public Custom Event eBeforeSync As EventHandler(Of CancelEventArgs) Implements IDataCRUDEvents.eBeforeSync
		AddHandler(value As EventHandler(Of CancelEventArgs))
			Dim dlgHandler As EventHandler(Of CancelEventArgs) = CType(Events("eBeforeSync"), EventHandler(Of CancelEventArgs))

			If dlgHandler Is Nothing Then
				Events.AddHandler("eBeforeSync", value)
			Else
				Events("eBeforeSync") = CType([Delegate].Combine(dlgHandler, value), EventHandler(Of CancelEventArgs))
			End If
		End AddHandler
		RemoveHandler(value As EventHandler(Of CancelEventArgs))
			Dim dlgHandler As EventHandler(Of CancelEventArgs) = CType(Events("eBeforeSync"), EventHandler(Of CancelEventArgs))

			If dlgHandler Is Nothing Then
				Events.RemoveHandler("eBeforeSync", value)
			Else
				Events("eBeforeSync") = CType([Delegate].Remove(dlgHandler, value), EventHandler(Of CancelEventArgs))
			End If
		End RemoveHandler
		RaiseEvent(sender As Object, e As CancelEventArgs)
			Dim dlgHandler As EventHandler(Of CancelEventArgs) = CType(Events("eBeforeSync"), EventHandler(Of CancelEventArgs))

			If dlgHandler IsNot Nothing Then
				dlgHandler.Invoke(sender, e)
			End If
		End RaiseEvent
	End Event

	''' <summary>
	''' Checked by UpdateItem before OnUpdate. Cancelling keeps isModi True, so the update reports
	''' failure.
	''' </summary>
	Protected Overridable Function OnBeforeUpdate() As Boolean Implements IDataCRUDEvents.OnBeforeUpdate
		Dim booReturn As Boolean

		If Events("eBeforeUpdate") IsNot Nothing Then
			Dim eArgs As New CancelEventArgs()

			RaiseEvent eBeforeUpdate(Me, eArgs)
			booReturn = Not eArgs.Cancel
		Else
			booReturn = True
		End If

		Return booReturn
	End Function

	Public Custom Event eBeforeUpdate As EventHandler(Of CancelEventArgs) Implements IDataCRUDEvents.eBeforeUpdate
		AddHandler(value As EventHandler(Of CancelEventArgs))
			Dim dlgHandler As EventHandler(Of CancelEventArgs) = CType(Events("eBeforeUpdate"), EventHandler(Of CancelEventArgs))

			If dlgHandler Is Nothing Then
				Events.AddHandler("eBeforeUpdate", value)
			Else
				Events("eBeforeUpdate") = CType([Delegate].Combine(dlgHandler, value), EventHandler(Of CancelEventArgs))
			End If
		End AddHandler
		RemoveHandler(value As EventHandler(Of CancelEventArgs))
			Dim dlgHandler As EventHandler(Of CancelEventArgs) = CType(Events("eBeforeUpdate"), EventHandler(Of CancelEventArgs))

			If dlgHandler Is Nothing Then
				Events.RemoveHandler("eBeforeUpdate", value)
			Else
				Events("eBeforeUpdate") = CType([Delegate].Remove(dlgHandler, value), EventHandler(Of CancelEventArgs))
			End If
		End RemoveHandler
		RaiseEvent(sender As Object, e As CancelEventArgs)
			Dim dlgHandler As EventHandler(Of CancelEventArgs) = CType(Events("eBeforeUpdate"), EventHandler(Of CancelEventArgs))

			If dlgHandler IsNot Nothing Then
				dlgHandler.Invoke(sender, e)
			End If
		End RaiseEvent
	End Event

	''' <summary>
	''' Signals that the pending-change state may have changed, with empty arguments. It is raised
	''' after each update attempt, after a committed cell edit and after a row removal.
	''' </summary>
	Protected Overridable Sub OnIsModiChanged() Implements IDataCRUDEvents.OnIsModiChanged
		If Events("eIsModiChanged") IsNot Nothing Then
			RaiseEvent eIsModiChanged(Me, EventArgs.Empty)
		End If
	End Sub

	Public Custom Event eIsModiChanged As EventHandler(Of EventArgs) Implements IDataCRUDEvents.eIsModiChanged
		AddHandler(value As EventHandler(Of EventArgs))
			Dim dlgHandler As EventHandler(Of EventArgs) = CType(Events("eIsModiChanged"), EventHandler(Of EventArgs))

			If dlgHandler Is Nothing Then
				Events.AddHandler("eIsModiChanged", value)
			Else
				Events("eIsModiChanged") = CType([Delegate].Combine(dlgHandler, value), EventHandler(Of EventArgs))
			End If
		End AddHandler
		RemoveHandler(value As EventHandler(Of EventArgs))
			Dim dlgHandler As EventHandler(Of EventArgs) = CType(Events("eIsModiChanged"), EventHandler(Of EventArgs))

			If dlgHandler Is Nothing Then
				Events.RemoveHandler("eIsModiChanged", value)
			Else
				Events("eIsModiChanged") = CType([Delegate].Remove(dlgHandler, value), EventHandler(Of EventArgs))
			End If
		End RemoveHandler
		RaiseEvent(sender As Object, e As EventArgs)
			Dim dlgHandler As EventHandler(Of EventArgs) = CType(Events("eIsModiChanged"), EventHandler(Of EventArgs))

			If dlgHandler IsNot Nothing Then
				dlgHandler.Invoke(sender, e)
			End If
		End RaiseEvent
	End Event

	''' <summary>
	''' Creates the new page row in the context: it gets a fresh GUID, is linked to CurrentParent by
	''' both key and navigation property, and is placed after the rows shown. When there is no
	''' parent or no context, nothing is created and False is returned.
	''' </summary>
	Protected Overridable Function OnNewItem() As Boolean Implements IDataCRUDEvents.OnNewItem
		Dim booReturn As Boolean = False

		'Verifica la presenza del context
		If CurrentParent IsNot Nothing And Context IsNot Nothing Then
			Dim qSet As DbSet(Of TEntityPage) = Context.Set(Of TEntityPage)()
			' Ordine is a Byte, so the position is capped. With 4 items shown the new row gets 5,
			' with 252 items it gets 253, and from 253 items on every new row gets 254.
			Dim bytOrdine As Byte = _
				CByte(If(Items.Count < 253, Items.Count + 1, 254))

			'Preparazione della nuova riga
			Dim oItem As TEntityPage = New TEntityPage() With {
				.GUID = Guid.NewGuid,
				.GUIDP_Doc = CurrentParent.GUID,
				.Doc = CurrentParent,
				.Ordine = bytOrdine
			}

			' Adding to the DbSet puts the row into the Added state and into the local collection
			' that proGetBindingList reads, so it appears in the grid once the caller rebinds.
			qSet.Add(oItem)
			' Setting Current here makes the new row the argument that the callers pass to
			' OnAfterNewItem, because that argument is evaluated after this method returns.
			Me.Current = oItem

			booReturn = True
		End If

		'Ritorna il valore
		Return booReturn
	End Function

	''' <summary>
	''' Loads the page rows of the current parent into the context once per parent GUID. A GUID
	''' already recorded in the per-parent list returns True without querying the database again.
	''' Sync checks that CurrentParent and Context are set before this runs.
	''' </summary>
	Protected Overridable Function OnSync() As Boolean Implements IDataCRUDEvents.OnSync
		' The GUID is marked as loaded even when no rows were found. A later Sync for the same
		' parent therefore skips the query and returns True, and the outcome then depends on
		' proGetBindingList finding any local rows.
		Dim booReturn As Boolean = Me.isSync(CurrentParent.GUID)

		'Verifica se e' stata eseguita la sincronizzazione
		If Not booReturn Then
			' The query runs on the database, filtered by the parent key and ordered by Ordine.
			' Load only attaches the results to the context's local set and returns nothing.
			Dim qSet As DbSet(Of TEntityPage) = Context.Set(Of TEntityPage)()

			'Query LINQ
			Dim qItems As IQueryable(Of TEntityPage) = _
				(From item In qSet
				 Where item.GUIDP_Doc = Me.CurrentParent.GUID
				 Order By item.Ordine
				)

			'Caricamento dei dati in memoria
			qItems.Load()

			'Verifica esistenza dati nella grid
			If qSet.Local.Count > 0 Then
				' Local holds every tracked row of this type, including rows of other parents
				' loaded earlier and rows added but not saved. The result is therefore True
				' whenever anything is tracked, and the grid's Filter hides rows of other parents.
				booReturn = True
			End If

			'Sincronizzazione OK
			Me.isSync(CurrentParent.GUID) = True
		End If

		'Ritorna il valore
		Return booReturn
	End Function

	''' <summary>
	''' Nothing is persisted here. Returning False keeps isModi True in UpdateItem, so with this
	''' implementation UpdateItem reports failure whenever changes are pending; overriding it to
	''' return True is what lets UpdateItem succeed.
	''' </summary>
	Protected Overridable Function OnUpdate() As Boolean Implements IDataCRUDEvents.OnUpdate
		Return False
	End Function

	''' <summary>
	''' Raised after OnNewItem with the row just created. Cancelling makes NewItem or NewRow report
	''' failure, but the row stays added in the context.
	''' </summary>
	Protected Overridable Function OnAfterNewItem(ByVal item As TEntityPage) As Boolean Implements IDataCRUDEvents(Of TEntityPage).OnAfterNewItem
		Dim booReturn As Boolean

		'Raise evento
		If Events("eAfterNewItem") IsNot Nothing Then
			Dim eArgs As New CancelEventArgs(Of TEntityPage)(item)

			RaiseEvent eAfterNewItem(Me, eArgs)
			booReturn = Not eArgs.Cancel
		Else
			booReturn = True
		End If

		Return booReturn
	End Function

	''' <summary>
	''' Typed variant of the event pattern: handlers receive the affected row through
	''' CancelEventArgs(Of TEntityPage).
	''' </summary>
	Public Custom Event eAfterNewItem As EventHandler(Of CancelEventArgs(Of TEntityPage)) Implements IDataCRUDEvents(Of TEntityPage).eAfterNewItem
		AddHandler(value As EventHandler(Of CancelEventArgs(Of TEntityPage)))
			Dim dlgHandler As EventHandler(Of CancelEventArgs(Of TEntityPage)) = CType(Events("eAfterNewItem"), EventHandler(Of CancelEventArgs(Of TEntityPage)))

			If dlgHandler Is Nothing Then
				Events.AddHandler("eAfterNewItem", value)
			Else
				Events("eAfterNewItem") = CType([Delegate].Combine(dlgHandler, value), EventHandler(Of CancelEventArgs(Of TEntityPage)))
			End If
		End AddHandler
		RemoveHandler(value As EventHandler(Of CancelEventArgs(Of TEntityPage)))
			Dim dlgHandler As EventHandler(Of CancelEventArgs(Of TEntityPage)) = CType(Events("eAfterNewItem"), EventHandler(Of CancelEventArgs(Of TEntityPage)))

			If dlgHandler Is Nothing Then
				Events.RemoveHandler("eAfterNewItem", value)
			Else
				Events("eAfterNewItem") = CType([Delegate].Remove(dlgHandler, value), EventHandler(Of CancelEventArgs(Of TEntityPage)))
			End If
		End RemoveHandler
		RaiseEvent(sender As Object, e As CancelEventArgs(Of TEntityPage))
			Dim dlgHandler As EventHandler(Of CancelEventArgs(Of TEntityPage)) = CType(Events("eAfterNewItem"), EventHandler(Of CancelEventArgs(Of TEntityPage)))

			If dlgHandler IsNot Nothing Then
				dlgHandler.Invoke(sender, e)
			End If
		End RaiseEvent
	End Event

	''' <summary>
	''' Raised after OnSync, with Current as it was before the grid is rebound. Cancelling leaves
	''' isSync False, and Sync then unbinds the grid.
	''' </summary>
	Protected Overridable Function OnAfterSync(ByVal item As TEntityPage) As Boolean Implements IDataCRUDEvents(Of TEntityPage).OnAfterSync
		Dim booReturn As Boolean

		'Raise evento
		If Events("eAfterSync") IsNot Nothing Then
			Dim eArgs As New CancelEventArgs(Of TEntityPage)(item)

			RaiseEvent eAfterSync(Me, eArgs)
			booReturn = Not eArgs.Cancel
		Else
			booReturn = True
		End If

		Return booReturn
	End Function

	Public Custom Event eAfterSync As EventHandler(Of CancelEventArgs(Of TEntityPage)) Implements IDataCRUDEvents(Of TEntityPage).eAfterSync
		AddHandler(value As EventHandler(Of CancelEventArgs(Of TEntityPage)))
			Dim dlgHandler As EventHandler(Of CancelEventArgs(Of TEntityPage)) = CType(Events("eAfterSync"), EventHandler(Of CancelEventArgs(Of TEntityPage)))

			If dlgHandler Is Nothing Then
				Events.AddHandler("eAfterSync", value)
			Else
				Events("eAfterSync") = CType([Delegate].Combine(dlgHandler, value), EventHandler(Of CancelEventArgs(Of TEntityPage)))
			End If
		End AddHandler
		RemoveHandler(value As EventHandler(Of CancelEventArgs(Of TEntityPage)))
			Dim dlgHandler As EventHandler(Of CancelEventArgs(Of TEntityPage)) = CType(Events("eAfterSync"), EventHandler(Of CancelEventArgs(Of TEntityPage)))

			If dlgHandler Is Nothing Then
				Events.RemoveHandler("eAfterSync", value)
			Else
				Events("eAfterSync") = CType([Delegate].Remove(dlgHandler, value), EventHandler(Of CancelEventArgs(Of TEntityPage)))
			End If
		End RemoveHandler
		RaiseEvent(sender As Object, e As CancelEventArgs(Of TEntityPage))
			Dim dlgHandler As EventHandler(Of CancelEventArgs(Of TEntityPage)) = CType(Events("eAfterSync"), EventHandler(Of CancelEventArgs(Of TEntityPage)))

			If dlgHandler IsNot Nothing Then
				dlgHandler.Invoke(sender, e)
			End If
		End RaiseEvent
	End Event

	''' <summary>
	''' Raised by UpdateItem only after OnUpdate succeeded. Cancelling sets isModi back to True, so
	''' UpdateItem returns False.
	''' </summary>
	Protected Overridable Function OnAfterUpdate(ByVal item As TEntityPage) As Boolean Implements IDataCRUDEvents(Of TEntityPage).OnAfterUpdate
		Dim booReturn As Boolean

		'Raise evento
		If Events("eAfterUpdate") IsNot Nothing Then
			Dim eArgs As New CancelEventArgs(Of TEntityPage)(item)

			RaiseEvent eAfterUpdate(Me, eArgs)
			booReturn = Not eArgs.Cancel
		Else
			booReturn = True
		End If

		Return booReturn
	End Function

	Public Custom Event eAfterUpdate As EventHandler(Of CancelEventArgs(Of TEntityPage)) Implements IDataCRUDEvents(Of TEntityPage).eAfterUpdate
		AddHandler(value As EventHandler(Of CancelEventArgs(Of TEntityPage)))
			Dim dlgHandler As EventHandler(Of CancelEventArgs(Of TEntityPage)) = CType(Events("eAfterUpdate"), EventHandler(Of CancelEventArgs(Of TEntityPage)))

			If dlgHandler Is Nothing Then
				Events.AddHandler("eAfterUpdate", value)
			Else
				Events("eAfterUpdate") = CType([Delegate].Combine(dlgHandler, value), EventHandler(Of CancelEventArgs(Of TEntityPage)))
			End If
		End AddHandler
		RemoveHandler(value As EventHandler(Of CancelEventArgs(Of TEntityPage)))
			Dim dlgHandler As EventHandler(Of CancelEventArgs(Of TEntityPage)) = CType(Events("eAfterUpdate"), EventHandler(Of CancelEventArgs(Of TEntityPage)))

			If dlgHandler Is Nothing Then
				Events.RemoveHandler("eAfterUpdate", value)
			Else
				Events("eAfterUpdate") = CType([Delegate].Remove(dlgHandler, value), EventHandler(Of CancelEventArgs(Of TEntityPage)))
			End If
		End RemoveHandler
		RaiseEvent(sender As Object, e As CancelEventArgs(Of TEntityPage))
			Dim dlgHandler As EventHandler(Of CancelEventArgs(Of TEntityPage)) = CType(Events("eAfterUpdate"), EventHandler(Of CancelEventArgs(Of TEntityPage)))

			If dlgHandler IsNot Nothing Then
				dlgHandler.Invoke(sender, e)
			End If
		End RaiseEvent
	End Event
#End Region

#Region "Overrides"
	''' <summary>
	''' Verifica se e' stata inizializzata
	''' Imposta il componete con i valori standard
	''' </summary>
	''' <returns>Flag di inizializzazione</returns>
	Overridable Function Init() As Boolean Implements IDataCRUDOperations.Init
		' Setup applies only while boIsInit is False, and boIsInit becomes True only when
		' OnSyncExternal is not cancelled; until then every call repeats the whole setup.
		' LoadLayout reads DefaultTableLayout, which queries Context for the table name on first
		' use, so Context must be set before Init.
		If Not boIsInit Then
			'Gestione degli eventi
			RemoveHandler Me.CellEditStarting, AddressOf Me_CellEditStarting
			RemoveHandler Me.CellEditFinishing, AddressOf Me_CellEditFinishing
			AddHandler Me.CellEditStarting, AddressOf Me_CellEditStarting
			AddHandler Me.CellEditFinishing, AddressOf Me_CellEditFinishing

			'Caratteristiche standard della griglia
			Me.OwnerDraw = True
			' The row height of 26 pixels holds the 24x24 small icons assigned just below.
			Me.RowHeight = 26

			'Associazione delle icone alla view corrente
			Me.SmallImageList = absIconManager.Current.Library(enIconSize.Size24x24)
			Me.LargeImageList = absIconManager.Current.Library(enIconSize.Size48x48)

			'Associazione dei flag standard
			Me.CellEditActivation = CellEditActivateMode.SingleClick
			Me.BorderStyle = BorderStyle.None

			' Filtering is delegated to this control's own Filter method. Only rows of
			' CurrentParent are displayed, while the context's local set may hold rows of several
			' parents.
			Me.UseFiltering = True
			Me.ModelFilter = Me

			Me.ColumnRadioVisible = False
			Me.ColumnCheckVisible = False
			Me.ColumnIconVisible = True

			'Impostazione dello stato
			Me.EmptyListMsg = BaseApp.GetString("Nessun dato per il periodo d'esercizio considerato")

			'Autoload
			Me.LoadLayout(DefaultTableLayout)

			'Verifica l'inizializzazione
			boIsInit = OnSyncExternal()
		End If

		'Verifica l'inizializzazione
		Return boIsInit
	End Function

	''' <summary>
	''' Aggiunge un nuovo record nel componente
	''' </summary>
	''' <returns>Flag di operazione terminata con successo</returns>
	Overridable Function NewItem() As Boolean Implements IDataCRUDOperations.NewItem
		'Verifica la presenza del context
		If CurrentParent IsNot Nothing AndAlso Context IsNot Nothing Then
			' Without a parent or a context nothing is attempted: the grid is left as it is and
			' False is returned.
			Dim qBinding As BindingList(Of TEntityPage) = Nothing

			Try
				' isNew is cleared first so that a failure anywhere in the chain leaves it False.
				' The hooks run in order and stop at the first one that returns False.
				isNew = False
				If isInit AndAlso OnBeforeNewItem() AndAlso OnNewItem() AndAlso OnAfterNewItem(Current) Then
					' A Nothing binding list means the local set is empty; that counts as failure
					' even though every hook succeeded.
					qBinding = proGetBindingList()

					'Nuovo oggetto creato
					isNew = qBinding IsNot Nothing
				End If
			Catch ex As Exception
				isNew = False

				'Raise errore interno (TRACE)
				BaseApp.Current.GlobalLogger.Append(ex)
			Finally
				' The Finally block always rebinds. On success the grid shows all local rows and
				' selects the last one. On any failure, including an exception, the grid is
				' cleared and Current set to Nothing; NewRow instead keeps the existing rows.
				If isNew Then
					Me.SetDataSource(qBinding)
					Current = qBinding.LastOrDefault
				Else
					Me.SetDataSource(Nothing)
					Current = Nothing
				End If
			End Try

			'Return value
			Return isNew
		End If

		Return False
	End Function

	''' <summary>
	''' Sincornizza il contenuto del componente
	''' </summary>
	''' <returns>Flag di operazione terminata con successo</returns>
	Overridable Function Sync() As Boolean Implements IDataCRUDOperations.Sync
		'Verifica se e' stata sincronizzata la sezione
		If Not isSync Then
			'Verifica la presenza del context
			If CurrentParent IsNot Nothing AndAlso Context IsNot Nothing Then
				' Reached only when the grid is not already synchronised. Changing CurrentParent
				' resets isSync, so switching parents forces this path again.
				Dim qBinding As BindingList(Of TEntityPage) = Nothing

				Try
					' Short-circuit chain: a cancelled OnBeforeSync skips the load, and OnSync
					' returning False (nothing tracked locally) skips OnAfterSync.
					If isInit AndAlso
					OnBeforeSync() AndAlso
					OnSync() AndAlso
					OnAfterSync(Current) Then
						qBinding = proGetBindingList()

						'Oggeto sincronizzato
						isSync = Not (qBinding Is Nothing)
					End If
				Catch ex As Exception
					isSync = False

					'Raise errore interno (TRACE)
					BaseApp.Current.GlobalLogger.Append(ex)
				Finally
					' After a successful sync the first row becomes current. Otherwise the grid is
					' unbound, so it does not keep showing an old binding.
					If isSync Then
						Me.SetDataSource(qBinding)
						Current = qBinding.FirstOrDefault
					Else
						Me.SetDataSource(Nothing)
						Current = Nothing
					End If
				End Try

				Return isSync
			End If

			'Imposta lo stato come non sincronizzato
			isSync = False
		End If

		' Reached in two cases. When already synced it returns True without reloading; when the
		' parent or context is missing, isSync has just been set to False.
		Return isSync
	End Function

	''' <summary>
	''' Esegue gli aggiornamenti relativi al componente
	''' </summary>
	''' <returns>Flag di operazione terminata con successo</returns>
	Overridable Function UpdateItem() As Boolean Implements IDataCRUDOperations.UpdateItem
		' Does the update only when the grid is initialised and has pending changes. Otherwise it
		' changes nothing and returns Not isModi, which is True only when no change is pending.
		If isInit AndAlso isModi Then
			Try
				' If OnBeforeUpdate is cancelled, isModi stays True, the Finally block still
				' raises OnIsModiChanged, and the method returns False. OnIsModiChanged is raised
				' in Finally, so it also fires after an exception.
				If OnBeforeUpdate() Then
					'Operazioni dichiarate come effettuate
					isModi = Not OnUpdate()
				End If
			Catch ex As Exception
				'Raise errore interno (TRACE)
				BaseApp.Current.GlobalLogger.Append(ex)
			Finally
				'Finito l'aggiornamento viene generato il change in modo da aggiornare di conseguenza lo stato della connessione in uso.
				OnIsModiChanged()

				'Solo se l'aggiornamento e' andato buon fine
				If Not isModi Then
					'Esegue l'evento di post-aggiornamento
					isModi = Not OnAfterUpdate(Current)
				End If
			End Try
		End If

		'Ritorna esito
		Return Not isModi
	End Function
#End Region

#Region "Implementations"
	''' <summary>
	''' Permette il reset delle variabili base interne alla classe
	''' </summary>
	Protected Sub InitializeCRUDOperations()
		'Stati di base del sistema
		boIsInit = False
		boIsSync = False
		boIsModi = False
		boIsDel = False
	End Sub
#End Region

#Region "Fields"
	'Component core properties
	Private boIsInit, boIsNew, boIsSync, boIsModi, boIsDel As Boolean
	''' <summary>
	''' Cached layout name. While it is empty, the next read of DefaultTableLayout computes it from
	''' the context's table name.
	''' </summary>
	Private sDefaultTableLayout As String = String.Empty
#End Region

#Region "Properties"
	''' <summary>
	''' The state properties are hidden from the designer and never serialised, and only this class
	''' or a derived class can set them.
	''' </summary>
	<Browsable(False),
	Localizable(False),
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Overridable Property isInit As Boolean Implements IDataCRUDOperations.isInit
		Get
			Return boIsInit
		End Get
		Protected Set(value As Boolean)
			'Inizializzato
			boIsInit = value
		End Set
	End Property

	<Browsable(False),
	Localizable(False),
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Overridable Property isNew As Boolean Implements IDataCRUDOperations.isNew
		Get
			Return boIsNew
		End Get
		Protected Set(value As Boolean)
			'Nuova connessione
			boIsNew = value
		End Set
	End Property

	<Browsable(False),
	Localizable(False),
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Overridable Property isSync As Boolean Implements IDataCRUDOperations.isSync
		Get
			Return boIsSync
		End Get
		Protected Set(value As Boolean)
			'Connessione sincronizzata
			boIsSync = value
		End Set
	End Property

	<Browsable(False),
	Localizable(False),
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Overridable Property isModi As Boolean Implements IDataCRUDOperations.isModi
		Get
			Return boIsModi
		End Get
		Protected Set(value As Boolean)
			'Connessione modificata
			boIsModi = value
		End Set
	End Property

	<Browsable(False),
	Localizable(False),
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Overridable Property isDel As Boolean Implements IDataCRUDOperations.isDel
		Get
			Return boIsDel
		End Get
		Protected Set(value As Boolean)
			'Connessione eliminata
			boIsDel = value
		End Set
	End Property

	''' <summary>
	''' Restituisce il nome determinato automaticamente in base ai dati contenuto nel DbContext associato alla pagina che si sta gestendo.
	''' </summary>
	<Browsable(False),
	Localizable(False),
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Overridable Property DefaultTableLayout As String
		Get
			'Inizializzazione del layout di default
			If String.IsNullOrEmpty(sDefaultTableLayout) Then
				' Example: a table name of [dbo].[DocRelazioneVeicolo] becomes
				' DocRelazioneVeicolo.DOC. The computed value is cached, and assigning an empty
				' string makes the next read compute it again.
				sDefaultTableLayout = Context.GetTableName(Of TEntityPage)()

				'Formattazione della colonna
				sDefaultTableLayout = _
					sDefaultTableLayout.Replace("[dbo].", String.Empty).Replace("[", String.Empty).Replace("]", String.Empty) & ".DOC"
			End If
			'Ritorna il valore
			Return sDefaultTableLayout
		End Get
		Set(value As String)
			'Imposta il layout
			sDefaultTableLayout = value
		End Set
	End Property

	''' <summary>
	''' Parent document whose rows are shown. Filter, OnNewItem, OnSync, SetDefaultRows, the display
	''' formatter and the combo builders all read it.
	''' </summary>
	Private cCurrentParent As TEntityParent = Nothing
	<Browsable(False),
	Localizable(False),
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Overridable Property CurrentParent As TEntityParent
		Get
			Return cCurrentParent
		End Get
		Set(value As TEntityParent)
			' The comparison is by reference, so assigning the same object again keeps the grid
			' synced. Any other object, even one with the same GUID, clears isSync but not the
			' per-parent load list, so returning to a parent already loaded does not query the
			' database again.
			If cCurrentParent IsNot value Then
				'Imposta il dato relativo al parent
				cCurrentParent = value
				'Va risincronizzato
				isSync = False
			End If
		End Set
	End Property

	''' <summary>
	''' GUIDs of the parents whose rows OnSync has already loaded into the context. The list is
	''' created on the first True assignment.
	''' </summary>
	Private lisSyncGuid As List(Of Guid) = Nothing
	<Browsable(False),
	Localizable(False),
	DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
	Overridable Property isSync(ByVal gGUID As Guid) As Boolean
		Get
			Dim booReturn As Boolean = False

			' A Nothing or empty list means no parent has been loaded yet, so every GUID reads as
			' False.
			If lisSyncGuid IsNot Nothing AndAlso lisSyncGuid.Count > 0 Then
				booReturn = lisSyncGuid.Contains(gGUID)
			End If

			Return booReturn
		End Get
		Protected Set(value As Boolean)
			' Setting True appends the GUID without checking for duplicates. OnSync only sets it
			' when the GUID is not yet present, so through that path each GUID is held once.
			If value Then
				If lisSyncGuid Is Nothing Then
					lisSyncGuid = New List(Of Guid) From _
						{
							gGUID
						}
				Else
					lisSyncGuid.Add(gGUID)
				End If
			Else
				' Setting False removes one occurrence of the GUID, if there is one; otherwise it
				' does nothing.
				If lisSyncGuid IsNot Nothing AndAlso lisSyncGuid.Contains(gGUID) Then
					lisSyncGuid.Remove(gGUID)
				End If
			End If
		End Set
	End Property
#End Region

#Region "Methods"
	''' <summary>
	''' Termine dell'edit
	''' </summary>
	Public Overrides Sub FinishCellEdit()
		' Commits only when an edit is active, and then signals a possible change. RemoveRow calls
		' this first, so a pending edit is written before the selected row is read.
		If Me.IsCellEditing Then
			'Termina l'edit
			MyBase.FinishCellEdit()

			'Raise evento di riferimento di variazione
			OnIsModiChanged()
		End If
	End Sub
#End Region

#Region "Proprieta"
	''' <summary>
	''' Maps a column's aspect name to a dedicated editor control, built fresh for each edit;
	''' Nothing for other columns lets the grid use its default editor. Most builders read
	''' CurrentParent's localisation and the Context, so both must be set while editing.
	''' </summary>
	Protected Overridable ReadOnly Property CustomEditor(ByVal sColumnName As String) As Control
		Get
			Dim ctrlReturn As Control = Nothing

			Select Case sColumnName
				Case "TipoMansione_DS"
					ctrlReturn = _
						proGetTipoDSComboBoxFromContext(Of TipoMansione)(Context.TipoMansione)
				Case "TipoEventoParticolare_DS"
					ctrlReturn = _
						proGetTipoDSComboBoxFromContext(Of TipoEventoParticolare)(Context.TipoEventoParticolare)
				Case "TipoContenitore_DS"
					ctrlReturn = _
						proGetTipoContenitoreDSComboBox()
				Case "TipoVeicolo_DS"
					ctrlReturn = _
						proGetTipoDSComboBoxFromContext(Of TipoVeicolo)(Context.TipoVeicolo)
				' Transport types come from named tables of the application's locale dataset
				' rather than from the database context.
				Case "Trasporto_Tipo"
					ctrlReturn = _
						proGetTipoDSComboBoxFromTable(BaseApp.Current.LocaleDataSet, "TipoTrasporto")
				Case "TrasportoRiga_Tipo"
					ctrlReturn = _
						proGetTipoDSComboBoxFromTable(BaseApp.Current.LocaleDataSet, "TipoTrasportoRiga")
				Case "TipoContenitore_ID"
					ctrlReturn = _
						proGetTipoContenitoreIDComboBox()
				Case "TipoContenitoreDifetto_ID"
					ctrlReturn = _
						proGetTipoContenitoreDifettoIDComboBox()
				Case "TipoUM_CI"
					ctrlReturn = _
						proGetTipoUMCIDropDownComboBox()
				Case "Classe_CI"
					ctrlReturn = _
						proGetClasseCIComboBox()
				' Quantities use a NumericUpDown limited to 0 through 9,999,999.999 with three
				' decimals.
				Case "Qta"
					ctrlReturn = _
						proGetQtaNumericUpDown()
			End Select
			Return ctrlReturn
		End Get
	End Property
#End Region

#Region "Providers"
	''' <summary>
	''' Returns a binding list over the context's local set of page rows, or Nothing when that set
	''' is empty; callers treat Nothing as a failed or empty load. The list covers rows of every
	''' tracked parent, and the grid's Filter hides the others.
	''' </summary>
	Protected Overridable Function proGetBindingList() As BindingList(Of TEntityPage)
		Dim lisReturn As BindingList(Of TEntityPage) = Nothing
		Dim qSet As DbSet(Of TEntityPage) = Context.Set(Of TEntityPage)()

		'Verifica presenza elementi
		If qSet.Local.Count > 0 Then
			' ToBindingList keeps the list and the local set in step, so rows later added to or
			' removed from the DbSet show up without building a new list.
			lisReturn = qSet.Local.ToBindingList

			'Verifica se non e' stato generato alcun risultato
			If lisReturn IsNot Nothing AndAlso
			lisReturn.Count = 0 Then

				lisReturn = Nothing
			End If
		End If
		'Ritorna
		Return lisReturn
	End Function

	''' <summary>
	''' Fornisce la lista dei tipi
	''' </summary>
	Protected Overridable Function proGetTipoDSComboBoxFromContext(Of TTypeEntity As {Class, ITypeEntity})(ByVal cDbSet As DbSet(Of TTypeEntity)) As ComboBox
		' Builds an editable combo of the DS texts of active type rows (Stato empty or ABI) in the
		' parent's localisation, ordered by ID. The default DropDown style lets the user type a
		' value that is not in the list, and CellEditStarting copies the current cell text into
		' it.
		Dim cbxReturn As ComboBox = New ComboBox()
		Dim sLocalisation As String = CurrentParent.GetSupportedLocalisation
		Dim qItems As IQueryable(Of String)

		'Query su DB
		qItems = (From tipo In cDbSet
				  Where (tipo.Stato Is Nothing OrElse
					 tipo.Stato = "ABI") AndAlso
					 tipo.Localizzazione = sLocalisation AndAlso
					 tipo.DS IsNot Nothing
				  Order By tipo.ID
				  Select If(tipo.DS Is Nothing, String.Empty, tipo.DS)
				  )

		'Assegnazione dei dati
		cbxReturn.Items.AddRange(qItems.ToArray)

		'Ritorna
		Return cbxReturn
	End Function

	''' <summary>
	''' Fornisce la lista dei tipi
	''' </summary>
	''' <param name="dsSource">DataSet di origine</param>
	''' <param name="sTableName">Nome della tabella</param>
	''' <returns>ComboBox con i tipi</returns>
	Protected Overridable Function proGetTipoDSComboBoxFromTable(ByVal dsSource As DataSet, ByVal sTableName As String) As ComboBox
		' Builds a fixed-choice combo from the rows of a named table in the given dataset, which
		' must have CI and DS columns. Each row becomes a TipoContenitoreDifetto used only as a
		' carrier: the row's CI goes into Stato and DS is the text shown.
		Dim cbxReturn As ComboBox = New ComboBox()
		Dim vDtRow() As DataRow = dsSource.Tables(sTableName).Select()
		Dim cDtRow As TipoContenitoreDifetto

		'Assegnazione dei dati
		For Each oDtRow As DataRow In vDtRow
			cDtRow = _
				New TipoContenitoreDifetto() With _
					{
						.Stato = CStr(oDtRow.Item("CI")),
						.DS = CStr(oDtRow.Item("DS")),
						.Localizzazione = BaseApp.Localisation.ToUpperInvariant
					}
			cbxReturn.Items.Add(cDtRow)
		Next

		'Assegnazione delle proprieta' di base
		cbxReturn.DisplayMember = "DS"
		' ValueMember is Stato, and CellEditFinishing reads Stato from the selected item for the
		' transport columns, so the cell stores the CI code rather than the text shown.
		cbxReturn.ValueMember = "Stato"
		' With DropDownList, CellEditStarting does not assign the cell text, so the combo opens
		' with no selection.
		cbxReturn.DropDownStyle = ComboBoxStyle.DropDownList

		'Ritorna
		Return cbxReturn
	End Function

	''' <summary>
	''' Lists the CI codes of documents not marked DEL whose Tipo starts with RIX and that have
	''' DocRelazioneIncidente rows. Null fields are compared and sorted as empty strings. The inner
	''' join yields one entry per matching relazione row.
	''' </summary>
	Protected Overridable Function proGetRelazioniIncidenteCIComboBox() As ComboBox
		Dim cbxReturn As New ComboBox
		Dim qSet2 As DbSet(Of Doc) = Context.Doc
		Dim qItems As IQueryable(Of String)

		'Query su DB
		qItems =
			(From doc In qSet2
			 Where If(doc.Stato Is Nothing, String.Empty, doc.Stato) <> "DEL" AndAlso
				If(doc.Tipo Is Nothing, String.Empty, doc.Tipo).StartsWith("RIX")
			 Join relazione In Context.DocRelazioneIncidente On doc.GUID Equals relazione.GUIDP_Doc
			 Order By If(doc.CI Is Nothing, String.Empty, doc.CI)
			 Select If(doc.CI Is Nothing, String.Empty, doc.CI))

		'Assegnazione dei dati
		cbxReturn.Items.AddRange(qItems.ToArray)

		Return cbxReturn
	End Function

	''' <summary>
	''' Uses the same filters as the generic DS combo, restricted to container types with no Tipo;
	''' container types with Tipo RIX are offered through the ID combo instead.
	''' </summary>
	Protected Overridable Function proGetTipoContenitoreDSComboBox() As ComboBox
		Dim cbxReturn As ComboBox = New ComboBox()
		Dim sLocalisation As String = CurrentParent.GetSupportedLocalisation
		Dim qSet As DbSet(Of TipoContenitore) = Context.TipoContenitore
		Dim qItems As IQueryable(Of String)

		'Query su DB
		qItems =
			(From tipocontenitore In qSet
			 Where (tipocontenitore.Stato Is Nothing OrElse
				tipocontenitore.Stato = "ABI") AndAlso
				tipocontenitore.Localizzazione = sLocalisation AndAlso
				tipocontenitore.Tipo Is Nothing AndAlso
				tipocontenitore.DS IsNot Nothing
			 Order By tipocontenitore.ID
			 Select If(tipocontenitore.DS Is Nothing, String.Empty, tipocontenitore.DS))

		'Assegnazione dei dati
		cbxReturn.Items.AddRange(qItems.ToArray)

		'Ritorna
		Return cbxReturn
	End Function

	''' <summary>
	''' Offers whole TipoContenitore objects of Tipo RIX, shown by DSComplete. CellEditFinishing
	''' takes the ID of the selected object, and the display formatter turns the stored ID back into
	''' DSComplete.
	''' </summary>
	Protected Overridable Function proGetTipoContenitoreIDComboBox() As ComboBox
		Dim cbxReturn As ComboBox = New ComboBox()
		Dim sLocalisation As String = CurrentParent.GetSupportedLocalisation
		Dim qSet As DbSet(Of TipoContenitore) = Context.TipoContenitore
		Dim qItems As IQueryable(Of TipoContenitore)

		'Query su DB
		qItems =
			(From tipocontenitore In qSet
			 Where (tipocontenitore.Stato Is Nothing OrElse
				tipocontenitore.Stato = "ABI") AndAlso
				tipocontenitore.Localizzazione = sLocalisation AndAlso
				tipocontenitore.Tipo = "RIX" AndAlso
				tipocontenitore.DS IsNot Nothing AndAlso
				tipocontenitore.ID IsNot Nothing
			 Order By tipocontenitore.ID
			 Select tipocontenitore)

		'Assegnazione dei dati
		cbxReturn.Items.AddRange(qItems.ToArray)

		'Assegnazione delle proprieta' di base
		cbxReturn.DisplayMember = "DSComplete"
		cbxReturn.ValueMember = "ID"
		' DropDownList means only listed entries can be chosen, and the current cell text is not
		' pushed into the combo.
		cbxReturn.DropDownStyle = ComboBoxStyle.DropDownList

		'Ritorna
		Return cbxReturn
	End Function

	''' <summary>
	''' Works like the container ID combo, but for defect types and without any Tipo restriction.
	''' </summary>
	Protected Overridable Function proGetTipoContenitoreDifettoIDComboBox() As ComboBox
		Dim cbxReturn As ComboBox = New ComboBox()
		Dim sLocalisation As String = CurrentParent.GetSupportedLocalisation
		Dim qSet As DbSet(Of TipoContenitoreDifetto) = Context.TipoContenitoreDifetto
		Dim qItems As IQueryable(Of TipoContenitoreDifetto)

		'Query su DB
		qItems =
			(From tipocontenitoredifetto In qSet
			 Where (tipocontenitoredifetto.Stato Is Nothing OrElse
				tipocontenitoredifetto.Stato = "ABI") AndAlso
				tipocontenitoredifetto.Localizzazione = sLocalisation AndAlso
				tipocontenitoredifetto.DS IsNot Nothing AndAlso
				tipocontenitoredifetto.ID IsNot Nothing
			 Order By tipocontenitoredifetto.ID
			 Select tipocontenitoredifetto)

		'Assegnazione dei dati
		cbxReturn.Items.AddRange(qItems.ToArray)

		'Assegnazione delle proprieta' di base
		cbxReturn.DisplayMember = "DSComplete"
		cbxReturn.ValueMember = "ID"
		cbxReturn.DropDownStyle = ComboBoxStyle.DropDownList

		'Ritorna
		Return cbxReturn
	End Function

	''' <summary>
	''' Reads every adrClasse row through the typed table adapter and keeps the non-null CI codes of
	''' at most five characters. CellEditFinishing truncates Classe_CI to the same five characters.
	''' </summary>
	Protected Overridable Function proGetClasseCIComboBox() As ComboBox
		'Gestione combo
		Dim cbxReturn As New ComboBox
		Dim liaComboItems As List(Of String) = Nothing

		' Using disposes the adapter after the single GetData call.
		Using tablClasse As New adrdataDataSetTableAdapters.adrClasseTableAdapter
			Dim dtbTmp As adrdataDataSet.adrClasseDataTable = tablClasse.GetData()
			Dim iClasseCI As String

			'Carica solo i record che hanno CI <= 5 caratteri
			For Each rowTmp As adrdataDataSet.adrClasseRow In dtbTmp.Rows
				'Esistenza
				If Not rowTmp.IsCINull Then
					'Estrae il valore
					iClasseCI = rowTmp.CI

					If iClasseCI.Length <= 5 Then
						If liaComboItems Is Nothing Then
							liaComboItems = New List(Of String) From _
								{
									iClasseCI
								}
						Else
							liaComboItems.Add(iClasseCI)
						End If
					End If
				End If
			Next

		End Using
		'Carica i dati nella combo
		If liaComboItems IsNot Nothing Then
			' When no row qualifies, the list was never created and the combo stays empty.
			cbxReturn.Items.AddRange(liaComboItems.ToArray)
		End If
		'Ritorna il risultato
		Return cbxReturn
	End Function

	''' <summary>
	''' Database-driven unit list: active TipoUM rows of the parent's localisation that have a CI
	''' and a GruppoDS starting with C or M, ordered by conversion factor, in a fixed-choice combo.
	''' </summary>
	Protected Overridable Function proGetTipoUMCIDropDownListComboBox() As ComboBox
		Dim cbxReturn As ComboBox = New ComboBox()
		Dim sLocalisation As String = CurrentParent.GetSupportedLocalisation
		Dim qSet As DbSet(Of TipoUM) = Context.TipoUM
		Dim qItems As IQueryable(Of String)

		'Query su DB
		qItems =
			(From tipoum In qSet
			 Where (tipoum.Stato Is Nothing OrElse
				tipoum.Stato = "ABI") AndAlso
				tipoum.Localizzazione = sLocalisation AndAlso
				tipoum.CI IsNot Nothing AndAlso
				(tipoum.GruppoDS.StartsWith("C") Or
				 tipoum.GruppoDS.StartsWith("M"))
			 Order By tipoum.FattoreConversione
			 Select If(tipoum.CI Is Nothing, String.Empty, tipoum.CI))

		'Assegnazione dei dati
		cbxReturn.Items.AddRange(qItems.ToArray)

		'Assegnazione delle proprieta' di base
		cbxReturn.DropDownStyle = ComboBoxStyle.DropDownList

		'Ritorna
		Return cbxReturn
	End Function

	''' <summary>
	''' Unit editor used for TipoUM_CI: four fixed unit strings in an editable combo, so other units
	''' can be typed. CellEditFinishing keeps at most five characters, trimmed.
	''' </summary>
	Protected Overridable Function proGetTipoUMCIDropDownComboBox() As ComboBox
		Dim cbxReturn As ComboBox = New ComboBox()
		Dim liaItems As List(Of String) = New List(Of String) From _
		{"t", "kg", "l", "m" & Chr(179)}

		'Aggiunge i dati standard
		cbxReturn.Items.AddRange(liaItems.ToArray)
		'Assegnazione delle proprieta' di base
		cbxReturn.DropDownStyle = ComboBoxStyle.DropDown

		'Ritorna
		Return cbxReturn
	End Function

	''' <summary>
	''' Masked quantity editor with up to seven integer digits and three decimals that beeps on
	''' invalid input.
	''' </summary>
	Protected Overridable Function proGetQtaMaskedTextBox() As MaskedTextBox
		Return New MaskedTextBox() With
		{
			.Mask = "9,999,999.999",
			.BeepOnError = True,
			.TextAlign = HorizontalAlignment.Right
		}
	End Function

	''' <summary>
	''' The range matches the mask of the masked variant: seven integer digits and three decimals,
	''' never negative.
	''' </summary>
	Protected Overridable Function proGetQtaNumericUpDown() As NumericUpDown
		Return New NumericUpDown() With
		{
			.DecimalPlaces = 3,
			.Minimum = 0,
			.Maximum = 9999999.999D,
			.ThousandsSeparator = True,
			.TextAlign = HorizontalAlignment.Right
		}
	End Function
#End Region

#Region "Events"
	''' <summary>
	''' Aggiornamento del testo di formattazione
	''' </summary>
	Private Sub Me_CustomAspectToStringConverting(sender As Object, e As DataListViewValueCancelEventArgs(Of TEntityPage, adrman)) Handles Me.CustomAspectToStringConverting
		'Formattazione del testo non nullo
		If e.Value IsNot Nothing Then
			'Apertura del try
			Try
				'Determina il tipo
				If TypeOf e.Value Is Date Then
					' Formats non-null cell values for display only; the stored value is
					' unchanged. Dates in any column are shown as short dates. Any exception, such
					' as a failed lookup or an ID that does not fit CByte, is logged and the
					' default text is kept.
					e.Format = CDate(e.Value).ToShortDateString
				Else
					Select Case e.Column
						Case "Colonna"
							' Value 1 shows Personale non formato, 2 shows Personale di altre
							' ditte, and 0 or any other value shows Personale istruito o formato.
							' These match the list indexes of the Colonna editor.
							Select Case e.Value
								Case 1 : e.Format = BaseApp.GetString("Personale non formato")
								Case 2 : e.Format = BaseApp.GetString("Personale di altre ditte")
								Case Else : e.Format = BaseApp.GetString("Personale istruito o formato")
							End Select
						Case "TipoContenitore_ID"
							'Dichiara variabili di utilita
							Dim sTemp As String = String.Empty

							'Ricava un Value numerico
							If IsNumeric(e.Value) Then
								'Determina il tipo
								Dim bytID As Byte = CByte(e.Value)
								' The lookup mirrors the editor lists. For a parent whose Doc.Tipo
								' is RIX, the ID is searched among RIX container types; otherwise
								' among those with no Tipo. Both searches use the parent's
								' localisation.
								Dim sLocalisation As String = CurrentParent.GetSupportedLocalisation
								Dim qItems As IQueryable(Of TipoContenitore) = Nothing

								'Verifica che sia tipo vasca
								Select Case CurrentParent.Doc.Tipo
									Case "RIX"
										qItems = _
											(From tipocontenitore In Context.TipoContenitore
											 Where tipocontenitore.ID = bytID AndAlso
											  tipocontenitore.Localizzazione = sLocalisation AndAlso
											  tipocontenitore.Tipo = "RIX"
											 Order By tipocontenitore.ID
											 Select tipocontenitore)
									Case Else
										qItems = _
											(From tipocontenitore In Context.TipoContenitore
											 Where tipocontenitore.ID = bytID AndAlso
											  tipocontenitore.Localizzazione = sLocalisation AndAlso
											  tipocontenitore.Tipo Is Nothing
											 Order By tipocontenitore.ID
											 Select tipocontenitore)
								End Select

								' Example: a stored 3 with a matching row shows that row's
								' DSComplete; with no match, the raw 3 is shown.
								Dim cEntity As TipoContenitore = qItems.FirstOrDefault

								If cEntity IsNot Nothing Then
									sTemp = cEntity.DSComplete
								Else
									sTemp = e.Value.ToString
								End If
							Else
								' Non-numeric values are shown as their plain text.
								sTemp = e.Value.ToString
							End If

							'Determina la formattazione
							e.Format = sTemp
						Case "TipoContenitoreDifetto_ID"
							Dim sTemp As String = String.Empty

							'Ricava un Value numerico
							If IsNumeric(e.Value) Then
								'Determina il tipo
								Dim bytID As Byte = CByte(e.Value)
								Dim sLocalisation As String = CurrentParent.GetSupportedLocalisation

								' Defect types are looked up by ID and localisation only, with no
								' Tipo condition.
								Dim qItems As IQueryable(Of TipoContenitoreDifetto) = _
									(From tipocontenitoredifetto In Context.TipoContenitoreDifetto
									 Where tipocontenitoredifetto.ID = bytID AndAlso
									  tipocontenitoredifetto.Localizzazione = sLocalisation
									 Order By tipocontenitoredifetto.ID
									 Select tipocontenitoredifetto)

								Dim cEntity As TipoContenitoreDifetto = qItems.FirstOrDefault

								If cEntity IsNot Nothing Then
									sTemp = cEntity.DSComplete
								Else
									sTemp = e.Value.ToString
								End If
							Else
								sTemp = e.Value.ToString
							End If

							'Determina la formattazione
							e.Format = sTemp
					End Select
				End If
			Catch ex As Exception
				'Errore nella lettura del dato
				BaseApp.Current.GlobalLogger.Append(ex)

			End Try
		End If
	End Sub

	''' <summary>
	''' Chooses the editor for the cell about to be edited: a dedicated control from CustomEditor or
	''' the Colonna list. It then adjusts the date and text editors that the grid supplies. Each
	''' call builds new controls, so editors never carry state from one edit to the next.
	''' </summary>
	Private Sub Me_CellEditStarting(sender As Object, e As CellEditEventArgs)
		'Dichiara variabili
		Dim oRowObject As Object = e.RowObject
		Dim ctrlEditor As Control = Nothing

		'Proprieta'
		Dim sColumnName As String = e.Column.AspectName

		'Log di Debug
		BaseApp.Current.GlobalLogger.AppendLine("Indicate", _
												enGlobalLoggerSeverity.DBGDebug, _
												e.Column.ToolTipText)

		Select Case sColumnName
			Case "RelazioneIncidente"
				ctrlEditor = proGetRelazioniIncidenteCIComboBox()
			Case "Colonna"
				' Colonna is edited by position: list indexes 0, 1 and 2 are stored as the code,
				' matching the labels the display formatter shows for those codes.
				Dim cbxTemp As New ComboBox()

				cbxTemp.Bounds = e.CellBounds
				cbxTemp.DropDownStyle = ComboBoxStyle.DropDownList

				cbxTemp.Items.AddRange(New Object() _
										{
										BaseApp.GetString("Personale istruito o formato"),
										BaseApp.GetString("Personale non formato"),
										BaseApp.GetString("Personale di altre ditte")
										}
										)

				' Values outside 0 to 2 open the list on its first entry.
				If e.Value >= 0 AndAlso e.Value <= 2 Then
					cbxTemp.SelectedIndex = CInt(e.Value)
				Else
					cbxTemp.SelectedIndex = 0
				End If

				' The control is assigned here directly, so the ctrlEditor block below does not
				' touch it.
				e.Control = cbxTemp
			Case Else
				ctrlEditor = CustomEditor(sColumnName)
		End Select

		'Verifica la presenza di un editor speciale
		If ctrlEditor IsNot Nothing Then
			ctrlEditor.Bounds = e.CellBounds
			' Fixed-choice lists cannot take arbitrary text, so the current value is copied only
			' into editable editors.
			If TypeOf ctrlEditor Is ComboBox AndAlso _
			CType(ctrlEditor, ComboBox).DropDownStyle = ComboBoxStyle.DropDownList Then
				'Non modificabile
			Else
				ctrlEditor.Text = CStr(e.Value)
			End If

			'Assegna il controllo da utilizzare per l'edit
			e.Control = ctrlEditor
		End If

		'Assegnazione del Calendar Tips
		If TypeOf e.Control Is DateTimePicker Then
			' A DateTimePicker here is the grid's own date editor. Its check box lets the user
			' mark the date as empty.
			Dim myEditor As DateTimePicker = CType(e.Control, DateTimePicker)

			myEditor.ShowCheckBox = True

			If e.Value IsNot Nothing AndAlso TypeOf e.Value Is Date Then
				'Checked
				myEditor.Checked = True
			Else
				'Unchecked
				myEditor.Checked = False
				'Custom fake format
				myEditor.CustomFormat = " "
				' A single-space custom format makes an unchecked picker show a blank field
				' instead of a date.
				myEditor.Format = DateTimePickerFormat.Custom
			End If
			' comDateEditor_ValueChanged switches between the blank format and the short format as
			' the box is ticked or cleared.
			AddHandler myEditor.ValueChanged, AddressOf comDateEditor_ValueChanged
		End If

		'Limita i campi testo a secondo di quanto indicato dal database
		If TypeOf e.Control Is TextBoxBase Then
			'Se attiva la limitazione sulla lunghezza, ottiene dal risultato dalle proprieta' elaborate del campo
			Dim ePropsEditing As DataListViewLoadingLayoutEditingPropertiesEventArgs = _
				  Me.LayoutEditingPropertiesForColumn(e.Column)
			' The maximum length comes from the layout's editing properties for the column. When
			' there are none or the value is not positive, the editor gets 32767.
			Dim iMaxLength As Integer = _
				 If(ePropsEditing Is Nothing, -1, ePropsEditing.MaxLength)

			'Assegnazione del limite
			If iMaxLength > 0 Then
				'Assegnazione di un limite massimo
				CType(e.Control, TextBoxBase).MaxLength = iMaxLength
			Else
				'Assegnazione del limite standard
				CType(e.Control, TextBoxBase).MaxLength = 32767
			End If
		End If
	End Sub

	''' <summary>
	''' Validates and converts the edited value before the grid writes it back to the row;
	''' e.NewValue is what gets stored. Cancelled edits are left alone.
	''' </summary>
	Private Sub Me_CellEditFinishing(sender As Object, e As CellEditEventArgs)
		Dim oRowObject As Object

		'Verifica che non sia cancellato l'evento
		If Not e.Cancel Then
			oRowObject = e.RowObject

			'Assegna il valore
			Select Case e.Column.AspectName
				Case "Ordine"
					'Verifica della coerenza dei dati
					Dim sValue As String = e.Control.Text
					Dim iValue As Integer

					If IsNumeric(sValue) Then
						iValue = CInt(sValue)

						' Ordine accepts 0 to 255. For example, 300 or abc keeps the old value,
						' while 12 is stored as Byte 12.
						If iValue >= 0 AndAlso iValue <= 255 Then
							Dim bytValue As Byte = CByte(iValue)

							e.NewValue = bytValue
						Else
							e.NewValue = e.Value
						End If
					Else
						e.NewValue = e.Value
					End If

				Case "TipoEventoParticolare_DS", "RelazioneIncidente", "TipoVeicolo_DS"
					Dim sValue As String = CType(e.Control, ComboBox).Text

					' Text is limited to 50 characters: a 60-character entry keeps its first 50.
					If sValue.Length < 50 Then
						e.NewValue = sValue
					Else
						e.NewValue = sValue.Substring(0, 50)
					End If
				Case "TipoContenitore_DS"
					Dim sValue As String = CType(e.Control, ComboBox).Text

					' Container type text allows up to 100 characters.
					If sValue.Length < 100 Then
						e.NewValue = sValue
					Else
						e.NewValue = sValue.Substring(0, 100)
					End If
				Case "TipoMansione_DS"
					Dim sValue As String = CType(e.Control, ComboBox).Text

					' Job type text is stored as typed, with no length limit applied here.
					e.NewValue = sValue
				Case "TipoUM_CI", "Classe_CI"
					Dim sValue As String = CType(e.Control, ComboBox).Text

					' Codes keep at most five characters, with surrounding spaces trimmed: ' kg '
					' becomes 'kg' and 'ABCDEFG' becomes 'ABCDE'.
					If sValue.Length < 5 Then
						e.NewValue = sValue.Trim
					Else
						e.NewValue = sValue.Substring(0, 5).Trim
					End If
				Case "TipoContenitore_ID"
					Dim cComboBox As ComboBox = CType(e.Control, ComboBox)

					If cComboBox.SelectedItem IsNot Nothing AndAlso
					TypeOf cComboBox.SelectedItem Is TipoContenitore Then
						' The ID of the selected container type is stored. With nothing selected,
						' the handler returns without setting NewValue.
						e.NewValue = CType(cComboBox.SelectedItem, TipoContenitore).ID
					Else
						'Rollback sul valore
						Exit Sub
					End If
				Case "TipoContenitoreDifetto_ID"
					Dim cComboBox As ComboBox = CType(e.Control, ComboBox)

					If cComboBox.SelectedItem IsNot Nothing AndAlso
					TypeOf cComboBox.SelectedItem Is TipoContenitoreDifetto Then
						e.NewValue = CType(cComboBox.SelectedItem, TipoContenitoreDifetto).ID
					Else
						'Rollback sul valore
						Exit Sub
					End If
				Case "Trasporto_Tipo", "TrasportoRiga_Tipo"
					Dim cComboBox As ComboBox = CType(e.Control, ComboBox)

					If cComboBox.SelectedItem IsNot Nothing AndAlso
					TypeOf cComboBox.SelectedItem Is TipoContenitoreDifetto Then
						' Transport combos hold carrier objects whose Stato carries the CI code
						' from the locale table; that code is what gets stored.
						e.NewValue = CType(cComboBox.SelectedItem, TipoContenitoreDifetto).Stato
					Else
						'Rollback sul valore
						Exit Sub
					End If
				Case "Colonna"
					' The selected list index becomes the stored code, matching the Colonna
					' display mapping.
					Dim iValue As Byte = CByte(CType(e.Control, ComboBox).SelectedIndex)

					If (iValue >= 0) And (iValue <= 2) Then
						e.NewValue = iValue
					Else
						e.NewValue = 0
					End If
				Case Else
					'Lascia quanto gia' gestito
					Try
						'Verifica se e' un tipo Datetime
						If (e.Control IsNot Nothing) AndAlso
						(TypeOf e.Control Is DateTimePicker) Then
							' An unchecked date picker that shows a check box stores Nothing,
							' giving a null date. Otherwise the value is converted to the column's
							' data type.
							Dim cDateTimePicker As DateTimePicker = CType(e.Control, DateTimePicker)

							If cDateTimePicker.ShowCheckBox AndAlso Not cDateTimePicker.Checked Then
								'NULL value
								e.NewValue = Nothing
							Else
								'Imposta il valore
								e.NewValue = _
									CTypeDynamic(e.NewValue, e.Column.DataType)
							End If
						Else
							'Determina le proprieta' di editing
							Dim ePropsEditing As DataListViewLoadingLayoutEditingPropertiesEventArgs = _
								 Me.LayoutEditingPropertiesForColumn(e.Column)
							' Text is cut to the layout's maximum length before conversion: with a
							' maximum of 10, a 12-character value keeps its first 10. Without a
							' maximum, the value is only converted.
							Dim iMaxLength As Integer = _
								 If(ePropsEditing Is Nothing, -1, ePropsEditing.MaxLength)
							Dim sText As String

							'Determina la lunghezza massima
							If iMaxLength > 0 AndAlso Not e.NewValue Is Nothing Then
								sText = e.NewValue.ToString

								If sText.Length < iMaxLength Then
									e.NewValue = CTypeDynamic(e.NewValue, e.Column.DataType)
								Else
									e.NewValue = CTypeDynamic(sText.Substring(0, iMaxLength), e.Column.DataType)
								End If
							Else
								e.NewValue = CTypeDynamic(e.NewValue, e.Column.DataType)
							End If
						End If
					Catch ex As Exception
						' Any conversion failure restores the original value, so invalid input
						' leaves the cell unchanged.
						e.NewValue = e.Value
					End Try
			End Select
		End If
	End Sub

	''' <summary>
	''' Only pickers set up with a check box are touched. Ticking the box switches back to the short
	''' date format; clearing it shows the blank format again.
	''' </summary>
	Private Sub comDateEditor_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
		Dim dateEditor As System.Windows.Forms.DateTimePicker

		'Assegnazione
		If (sender IsNot Nothing) AndAlso (TypeOf sender Is System.Windows.Forms.DateTimePicker) Then
			dateEditor = CType(sender, System.Windows.Forms.DateTimePicker)

			If dateEditor.ShowCheckBox Then
				If Not dateEditor.Checked Then
					'Custom fake format
					dateEditor.CustomFormat = " "
					dateEditor.Format = DateTimePickerFormat.Custom
				Else
					'Standard
					dateEditor.Format = DateTimePickerFormat.Short
				End If
			End If
		End If
	End Sub
#End Region

#Region "BrightIdeasSoftware.IModelFilter Implementations"
	''' <summary>
	''' Model filter set in Init: a row is shown only when it is a TEntityPage whose GUIDP_Doc
	''' equals CurrentParent's GUID, so with no parent the grid shows nothing.
	''' </summary>
	Private Function Filter(modelObject As Object) As Boolean Implements IModelFilter.Filter
		Dim booReturn As Boolean = False

		If (CurrentParent IsNot Nothing) AndAlso (modelObject IsNot Nothing) AndAlso (TypeOf modelObject Is TEntityPage) AndAlso CType(modelObject, TEntityPage).GUIDP_Doc = CurrentParent.GUID Then
			booReturn = True
		End If

		Return booReturn
	End Function
#End Region

#Region "IGrdDocRelazionePageOperations Implementations"
	''' <summary>
	''' Aggiunge una nuova riga nella relazione
	''' </summary>
	''' <returns>Flag di operazione terminata con successo</returns>
	Overridable Function NewRow() As Boolean Implements IGrdDocRelazionePageOperations.NewRow
		'Verifica la presenza del context
		If CurrentParent IsNot Nothing AndAlso Context IsNot Nothing Then
			' Unlike NewItem, the current rows are captured before the attempt. If a hook cancels
			' or throws, the Finally block rebinds the existing rows instead of clearing the grid;
			' only an empty local set clears it.
			Dim qBinding As BindingList(Of TEntityPage) = proGetBindingList()

			'Nuova riga
			Try
				isNew = False
				' Same hook chain as NewItem (before, create, after); isNew reports whether the
				' chain completed and rows are available.
				If isInit AndAlso OnBeforeNewItem() AndAlso OnNewItem() AndAlso OnAfterNewItem(Current) Then
					qBinding = proGetBindingList()

					'Nuovo oggetto creato
					isNew = qBinding IsNot Nothing
				End If
			Catch ex As Exception
				isNew = False

				'Raise errore interno (TRACE)
				BaseApp.Current.GlobalLogger.Append(ex)
			Finally
				If qBinding IsNot Nothing Then
					Me.SetDataSource(qBinding)
					' After a successful add, the last item of the list is selected.
					Current = qBinding.LastOrDefault
				Else
					Me.SetDataSource(Nothing)
					Current = Nothing
				End If
			End Try

			'Return Value
			Return isNew
		End If

		Return False
	End Function

	''' <summary>
	''' Rimuove una riga esistente all'interno della relazione
	''' </summary>
	''' <returns>Flag di ritorno dell'operazione</returns>
	Overridable Function RemoveRow() As Boolean Implements IGrdDocRelazionePageOperations.RemoveRow
		' Removes the selected row from the context and rebinds the grid. It returns False when
		' nothing is selected or an exception occurs; exceptions are logged.
		Dim booReturn As Boolean = False
		Dim qBinding As BindingList(Of TEntityPage) = Nothing

		Try
			'Come prima cosa viene fatto il trigger del finish edit, in modo da aggiornare eventuali dati pendenti.
			Me.FinishCellEdit()

			'Verifica che sia una riga non nulla
			If SelectedIndex >= 0 Then
				'Riga selezionata
				Dim cDocumentPageEntity As TEntityPage = Me.ObjectToEntityBase(SelectedIndex)

				'Rimozione nel contesto del dato
				Context.Set(Of TEntityPage)().Remove(cDocumentPageEntity)
				'Indicate modifiche
				OnIsModiChanged()

				'Processo concluso
				booReturn = True
			End If

			'Binding list
			If booReturn Then
				' The context's Remove detaches a row that was added but not saved, and marks a
				' loaded row as deleted. Either way the row leaves the local set, so the rebuilt
				' list no longer contains it.
				qBinding = proGetBindingList()
			End If
		Catch ex As Exception
			booReturn = False

			'Raise errore interno (TRACE)
			BaseApp.Current.GlobalLogger.Append(ex)
		Finally
			' The grid is rebound only when rows remain; the first row is then selected and made
			' current.
			If (qBinding IsNot Nothing) AndAlso (qBinding.Count > 0) Then
				Me.SetDataSource(qBinding)

				'Verifica gli elementi presenti
				If Me.Items.Count > 0 Then
					'Indica la prima riga selezionata, se esiste
					SelectedIndex = 0
					Current = Me.ObjectToEntityBase(SelectedIndex)
				End If
			End If
		End Try

		Return booReturn
	End Function

	''' <summary>
	''' Imposta le righe di default
	''' </summary>
	''' <returns>Flag di operazione terminata con successo</returns>
	Overridable Function SetDefaultRows() As Boolean Implements IGrdDocRelazionePageOperations.SetDefaultRows
		' Replaces all rows of the current parent with the default rows for the page's table. It
		' returns True even when the table has no defaults; only an exception returns False.
		Dim booReturn As Boolean = True
		Dim qBinding As BindingList(Of TEntityPage) = Nothing

		Try
			'Attivazione delle righe di base
			Dim qSet As DbSet(Of TEntityPage) = Context.Set(Of TEntityPage)()

			'Query su DB
			Dim qItems =
				(From item In qSet
				Where item.GUIDP_Doc = Me.CurrentParent.GUID
				)

			'Elimina tutte le righe relative al documento che non sono necessarie alla norma.
			qSet.RemoveRange(qItems)
			' The first RemoveRange queries the parent's database rows and marks them deleted; the
			' second removes rows tracked locally, such as unsaved additions. ToList takes a
			' snapshot so the local collection is not modified while it is being enumerated.
			qSet.RemoveRange(qSet.Local.Where(Function(item) item.GUIDP_Doc = Me.CurrentParent.GUID).ToList())

			'Caricamento degli item
			Dim strTableName As String = Context.GetTableName(Of TEntityPage)()
			' Example: [dbo].[DocRelazioneDipendente] becomes DocRelazioneDipendente, which
			' selects the matching GetDefault below. A table that is not listed adds no rows.
			strTableName = strTableName.Replace("[dbo].", String.Empty).Replace("[", String.Empty).Replace("]", String.Empty)

			'Verifica se il Documento e' abilitato
			Dim arryRowsToAdd() As Object = Nothing
			Select Case strTableName
				Case "DocRelazioneVeicolo"
					arryRowsToAdd = DocRelazioneVeicolo.GetDefault(CurrentParent, Context)
				Case "DocRelazioneOnuPerTipoContenitore"
					arryRowsToAdd = DocRelazioneOnuPerTipoContenitore.GetDefault(CurrentParent, Context)
				Case "DocRelazioneDipendente"
					arryRowsToAdd = DocRelazioneDipendente.GetDefault(CurrentParent, Context)
				Case "DocRelazioneDipendenteFormazione"
					arryRowsToAdd = DocRelazioneDipendenteFormazione.GetDefault(CurrentParent, Context)
				Case "DocRelazioneControlloInterno"
					arryRowsToAdd = DocRelazioneControlloInterno.GetDefault(CurrentParent, Context)
				Case "DocRelazioneEventoParticolare"
					arryRowsToAdd = DocRelazioneEventoParticolare.GetDefault(CurrentParent, Context)
				Case "DocRelazioneDisposizione"
					' The disposition defaults come from a table in the application's local report
					' data source rather than from the context.
					arryRowsToAdd = DocRelazioneDisposizione.GetDefault(CurrentParent, BaseApp(Of ADRApp).Current.LocalReportDataSource.Tables("DocRelazioneDisposizioneTipo"))
			End Select
			'Verifica la presenza delle nuove righe
			If arryRowsToAdd IsNot Nothing AndAlso arryRowsToAdd.Length > 0 Then
				' New rows enter the context as added, and the grid is rebound only when at least
				' one default exists. With none, the grid keeps its previous binding.
				qSet.AddRange(arryRowsToAdd)
				qBinding = proGetBindingList()
			End If
		Catch ex As Exception
			booReturn = False

			'Raise errore interno (TRACE)
			BaseApp.Current.GlobalLogger.Append(ex)
		Finally
			'Verifica se e' stato caricato qualcosa tramite le righe di Default.
			If (qBinding IsNot Nothing) AndAlso (qBinding.Count > 0) Then
				Me.SetDataSource(qBinding)
				' The last default row becomes current.
				Current = qBinding.LastOrDefault
			End If
		End Try

		Return booReturn
	End Function
#End Region
End Class
End Namespace
