Imports System.Windows.Forms
Imports System.Text
Imports System.Data
Imports System.ComponentModel
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Data
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.ComboBoxes
Imports Jallavik.Framework.UI.Grid
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log


Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.DataObjects.Library.Enums

Imports Jallavik.Framework.UI.DockingSuite.Docking
Imports Jallavik.Framework.Localisation
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.UI.Users
Imports Jallavik.Framework.UI.FormManager.Enums

Imports Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters
Imports Jallavik.Macchine.Datasets

''' <summary>
''' documento generico.
''' Gestisce le chiamate alla factory, gestisce le chiamate alla sincronizzazione
'''  del datasource interno.
''' Gestione generica dei bind => devono essere identificati i controlli
'''  tramite la proprietà Tag del controllo che, per quelli possibili, rappresenta
'''  il nome delle colonna relativa alla tabella di riferimento.
''' NEI FORM FIGLI NON OVERRIDDARE FORM_LOAD
''' </summary>
Namespace WinManager

	Public Class frmDoc
		Inherits DockContent
		Implements IUserSupportInterface
		Implements IFactoryConsumerState
		Implements IFactoryConsumer
		Implements ISupportContextMenuClickAndOpening

#Region "Dichiarazione variabili"
		''' <summary>
		''' This is created in proInit only if still Nothing. A derived form can assign its own
		''' before Load.
		''' </summary>
		Protected factory As DataObjectFactory = Nothing
		''' <summary>
		''' binding source standard di CheckInDoc
		''' </summary>
		Protected bsOggetto As BindingSource = Nothing
		''' <summary>
		''' Report Manager generico: eventuale, per gestire la stampa del documento
		''' corrente.
		''' NOTA BENE: la stampa è gestita a peculiarità dalle singole classi, nel caso
		''' </summary>
		Protected rptManager As Reports.absReportMan = Nothing

		''' <summary>
		''' This holds only the most recent parse. It is consumed and cleared by
		''' OnChangedFieldValue() when the focused control's value has reached the row.
		''' </summary>
		Protected sLastParseField As String = String.Empty
		Protected objLastParseValue As Object = Nothing

		''' <summary>
		''' init dell'oggetto
		''' </summary>
		''' <remarks>non posso utilizzare la tabella perchè sarebbe in conflitto con
		''' le proprietà obbligatorie della gestione MULTIUTENTE</remarks>
		Private boInit As Boolean = False
		''' <summary>
		''' bind dell'oggetto
		''' </summary>
		''' <remarks></remarks>
		Private boBound As Boolean = False
		''' <summary>
		''' flag IsModi aggiuntivo (rispetto al dataset) per MISTO elemento
		''' </summary>
		''' <remarks></remarks>
		Private boIsModi As Boolean = False
		''' <summary>
		''' delegate per la gestione della modifica delle anag
		''' </summary>
		''' <remarks></remarks>
		Private deleisModi As EventHandler(Of EventArgs) = Nothing
		''' <summary>
		''' flag di sync!
		''' </summary>
		''' <remarks></remarks>
		Private boSync As Boolean = False
		''' <summary>
		''' DataSET interno del consumer!!!
		''' </summary>
		''' <remarks></remarks>
		Private dsConsumerDataSource As DataSet = Nothing
		''' <summary>
		''' dictionary di binding 
		''' </summary>
		''' <remarks></remarks>
		Private dicDataBnd As New Dictionary(Of String, Binding)
		''' <summary>
		''' dictionary di parametri aggiuntivi
		''' </summary>
		''' <remarks></remarks>
		Private dicExtraParameters As Dictionary(Of String, Object) = Nothing

		''' <summary>
		''' GUID del documento
		''' </summary>
		''' <remarks></remarks>
		Private gGuid As Guid = Guid.Empty
		''' <summary>
		''' GUID del parent
		''' </summary>
		''' <remarks></remarks>
		Private gGuidParent As Guid = Guid.Empty
		''' <summary>
		''' CI del documento
		''' </summary>
		''' <remarks></remarks>
		Private sCI As String = String.Empty
		''' <summary>
		''' This starts True. Load sets it False when init or sync does not succeed.
		''' </summary>
		Private boEnableControls As Boolean = True

#End Region 'Dichiarazione variabili 

#Region "Costruttori e Inizializzazioni"
		''' <summary>
		''' In design mode the method exits before menus, bars and handlers are created, so the
		''' designer never reaches clContextMenuManager.
		''' </summary>
		Public Sub New()
			' This call is required by the designer.
			InitializeComponent()

			' Add any initialization after the InitializeComponent() call.
			If BaseApp.DesignMode Then Exit Sub
			'
			proInitializeMultiUser()
			'
			priInitializeCommands()
		End Sub

#End Region 'Costruttori e Inizializzazioni

#Region "Menu e bar"

		''' <summary>
		''' This layout key is read once, in the constructor.
		''' </summary>
		Public Overridable ReadOnly Property MenuLayout As String
			Get
				Return "DOC.MENU"
			End Get
		End Property

		Public Overridable ReadOnly Property BarLayout As String
			Get
				Return "DOC.BAR"
			End Get
		End Property

		''' <summary>
		''' This runs from Load's Finally after sync. It captures the Save items by name so
		''' frmDoc_isModiChanged can toggle them later. If they are not found, those fields stay
		''' Nothing and Save is never toggled.
		''' </summary>
		Protected Overridable Sub proDisableButtons()
			Try
				'
				'disattivazione comandi SOLO in modalità di esecuzione
				If App.BaseApp.DesignMode Then Exit Sub
				'
				'disattivazione elementi del menù
				For Each itm As ToolStripItem In CType(barMenu.Items("mnuFile"), ToolStripMenuItem).DropDownItems
					Select Case itm.Name
						Case "mnuFileSave"
							mnuFileSave = itm
							If mnuFileSave IsNot Nothing Then mnuFileSave.Enabled = isModi AndAlso EnableControls
						Case "mnuFileExport", "mnuFilePrint", "mnuFilePrintPreview", "mnuFileShare"
							' Report commands are only disabled when rptManager is Nothing, never
							' enabled. rptManager must therefore be set before Load.
							If rptManager Is Nothing Then itm.Enabled = False
					End Select
				Next
				'
				'disattivazione elementi della barra
				For Each itm As ToolStripItem In barMain.Items
					Select Case itm.Name
						Case "tbrSave"
							tbrSave = itm
							If tbrSave IsNot Nothing Then tbrSave.Enabled = isModi AndAlso EnableControls
						Case "tbrExport", "tbrPrint", "tbrPrintPreview", "tbrShare"
							If rptManager Is Nothing Then itm.Enabled = False
					End Select
				Next
				'
			Catch ex As Exception
				BaseApp.Current.GlobalLogger.Append(ex)
			End Try
		End Sub

		Private mnuFileSave As ToolStripMenuItem
		Private tbrSave As ToolStripButton


		Private Sub frmDoc_DropDownOpeningUICommand(sender As Object, e As Jallavik.Framework.UI.Menu.ExecuteUICommandCancelEventArgs)

		End Sub

		''' <summary>
		''' binding della modifica dei dati al menu save
		''' </summary>
		''' <param name="sender"></param>
		''' <param name="e"></param>
		''' <remarks></remarks>
		Private Sub frmDoc_isModiChanged(sender As Object, e As EventArgs)
			' This is the delegate target set in proInit. It is called on every row change or
			' delete, after field edits and after saves. Its exceptions are discarded.
			Try
				If mnuFileSave IsNot Nothing Then mnuFileSave.Enabled = isModi AndAlso EnableControls
				If tbrSave IsNot Nothing Then tbrSave.Enabled = isModi AndAlso EnableControls
			Catch ex As Exception
			End Try
		End Sub

		Private Sub frmDoc_ExecuteUICommand(sender As Object, e As Jallavik.Framework.UI.Menu.ExecuteUICommandCancelEventArgs)
			' A command already handled by an earlier handler is left alone. Unknown names are
			' handed back by resetting Managed, so later subscribers can take them.
			If e.Managed Then Exit Sub
			'
			Dim boResult As Boolean = True
			Dim boFromSave As Boolean = False
			'
			e.Managed = True
			Select Case e.Name
				Case "mnuFileSave", "tbrSave"
					' Save with no pending changes does nothing and still counts as success.
					If isModi Then
						boFromSave = True
						Using wc As New Framework.UI.clWaitCursor
							boResult = UpdateItem()
						End Using
					End If
				Case "mnuFileExport", "tbrExport"
					' A non-empty Value names a report class (NomeClasse) and selects it directly.
					' Without a Value, the report is chosen by rptManager.
					boResult = If(e.Value Is Nothing, ExportMe(), ExportMe(e.Value.ToString))
				Case "mnuFilePrint", "tbrPrint"
					boResult = If(e.Value Is Nothing, PrintMe(), PrintMe(e.Value.ToString))
				Case "mnuFilePrintPreview", "tbrPrintPreview"
					boResult = If(e.Value Is Nothing, PrintPreview(), PrintPreview(e.Value.ToString))
				Case "mnuFileShare", "tbrShare"
					boResult = If(e.Value Is Nothing, ShareMe(), ShareMe(e.Value.ToString))
				Case Else
					e.Managed = False
			End Select
			'
			If Not boResult Then
				e.Cancel = True
				If boFromSave Then
					'
					'ripresentazioe dell'error, simulando la gestione qui
					BaseApp.Current.EventMan.Display()
				End If
			Else
				e.Cancel = False
			End If
		End Sub

		Private Sub frmDoc_FormClosed_Commands(sender As Object, e As FormClosedEventArgs)
			RemoveHandler DropDownOpeningUICommand, AddressOf frmDoc_DropDownOpeningUICommand
			RemoveHandler ExecuteUICommand, AddressOf frmDoc_ExecuteUICommand
			RemoveHandler Me.FormClosed, AddressOf frmDoc_FormClosed_Commands
		End Sub

		''' <summary>
		''' The handlers are attached before the items are built. If building fails, all three are
		''' detached again, and the form opens with no menu items and no command handling.
		''' </summary>
		Private Sub priInitializeCommands()
			Try
				AddHandler DropDownOpeningUICommand, AddressOf frmDoc_DropDownOpeningUICommand
				AddHandler ExecuteUICommand, AddressOf frmDoc_ExecuteUICommand
				AddHandler Me.FormClosed, AddressOf frmDoc_FormClosed_Commands
				'
				Dim menuItems() As ToolStripItem = clContextMenuManager.CreateItems(MenuLayout, Nothing, Me)
				Dim barItems() As ToolStripItem = clContextMenuManager.CreateItems(BarLayout, Nothing, Me)
				If menuItems IsNot Nothing AndAlso menuItems.Length > 0 Then
					Me.barMenu.Items.AddRange(menuItems)
				End If
				If barItems IsNot Nothing AndAlso barItems.Length > 0 Then
					Me.barMain.Items.AddRange(barItems)
				End If
				'TabContext Menu
				Me.TabPageContextMenuStrip = clContextMenuManager.CreateStrip("DOC.DOCK", Nothing, Me)
			Catch ex As Exception
				RemoveHandler DropDownOpeningUICommand, AddressOf frmDoc_DropDownOpeningUICommand
				RemoveHandler ExecuteUICommand, AddressOf frmDoc_ExecuteUICommand
				RemoveHandler Me.FormClosed, AddressOf frmDoc_FormClosed_Commands
				'
				BaseApp.Current.GlobalLogger.Append(ex)
			End Try
		End Sub

#End Region 'Menu e bar

#Region "Interfaccia multiutente"

		''' <summary>
		''' gestione autorizzazioni ai dati
		''' </summary>
		''' <remarks></remarks>
		Private cAutorizzazioneMinimaRichiesta As Framework.Users.clAutorizzazioneUtente
		Private cAutorizzazioneUtente As clAutorizzazioneUtente

		Public Overridable ReadOnly Property AutorizzazioneMinimaRichiesta As Framework.Users.clAutorizzazioneUtente Implements IUserSupportInterface.AutorizzazioneMinimaRichiesta
			Get
				' The result is cached on first read, and the GUID at that moment decides the
				' access type: Read when the record is unsaved, None otherwise. A later GUID
				' change is not reflected until proInitializeMultiUser clears the cache.
				If GUID = Guid.Empty Then
					'il documento non è ancora salvato => deve essere possibile attivarne
					'i tasto di creazione/modifica
					If cAutorizzazioneMinimaRichiesta Is Nothing Then
						cAutorizzazioneMinimaRichiesta = New clAutorizzazioneUtente(DataMemberTable, enTipoAccesso.ReadOnlyAccess, enRuoliUtente.None)
						cAutorizzazioneMinimaRichiesta.Valore = enValoreAutorizzazione.Tutto
					End If
				Else
					If cAutorizzazioneMinimaRichiesta Is Nothing Then
						cAutorizzazioneMinimaRichiesta = New clAutorizzazioneUtente(DataMemberTable, enTipoAccesso.None, enRuoliUtente.None)
						cAutorizzazioneMinimaRichiesta.Valore = enValoreAutorizzazione.Tutto
					End If
				End If
				Return cAutorizzazioneMinimaRichiesta
			End Get
		End Property
		Public Overridable Property AutorizzazioneUtente As clAutorizzazioneUtente Implements IUserSupportInterface.AutorizzazioneUtente
			Get
				Return cAutorizzazioneUtente
			End Get
			Set(ByVal value As clAutorizzazioneUtente)
				cAutorizzazioneUtente = value
			End Set
		End Property

		Public Overridable Function GeneraMostraErrore() As enAutorizzazioneElevata Implements IUserSupportInterface.GeneraMostraErrore
			' The message is shown only if the event was generated. No elevation is ever granted.
			If BaseApp.Current.EventMan.Generate(206, AutorizzazioneMinimaRichiesta, clUtente.CurrentUser.ToString) Then
				BaseApp.Current.EventMan.Display()
			End If
			Return enAutorizzazioneElevata.NO
		End Function

		''' <summary>
		''' Gestione dell'abilitazione dei controlli di editing
		''' </summary>
		''' <remarks></remarks>
		Public Overridable Sub AbilitaControlli() Implements IUserSupportInterface.AbilitaControlli
			' Editing is allowed only when access is not None and the value is FULLCONTROL. With
			' no AutorizzazioneUtente, editing is disabled.
			Dim boEnableEdit As Boolean = False
			'
			If AutorizzazioneUtente IsNot Nothing Then
				'
				boEnableEdit = AutorizzazioneUtente.TipoAccesso <> enTipoAccesso.None And AutorizzazioneUtente.Valore = enValoreAutorizzazione.Tutto
			End If
			'
			EnableControls = boEnableEdit
		End Sub

		'NOTA: come default si esclude quanto previsto dal MODO ACCESSO ed AUTORIZZAZIONE UTENTE
		Public Overridable Function ControllaCondizioni() As Boolean Implements IUserSupportInterface.ControllaCondizioni
			' The default accepts every condition.
			Return True
		End Function

#Region "Localizzazione"
		'
		' NON NECESSITA DI NULLA
		'
#End Region 'Localizzazione

#End Region 'Interfaccia multiutente

#Region "IFactoryConsumerState - basic events"


		''' <summary>
		''' gestione caricamento relazioni in ExtraParameters
		''' </summary>
		''' <remarks></remarks>
		Private boLoadRelazioni As Boolean

		Protected Overridable Sub proLoadRelazioni()
			'Valorizza ExtraParameters della frmDoc attiva con i parametri
			'delle relazioni dell'entita' a monte
			'
			Try
				'
				If boLoadRelazioni Then Exit Sub
				'
				Dim parameters As cemfuDataSet.FTRelazioniViewRow = Nothing
				Using relazioniTA As New FTRelazioniViewTableAdapter
					'
					Select Case Me.DataMemberTable.ToLower
						' The comparison is case-insensitive. GUIDP holds the project GUID for
						' this table and the machine GUID for all others. GUIDP_PROGETTO is set
						' only in the other branch.
						Case "fascicolotecnico"
							'carico GUID macchina ,GUID progetto,RagioneSociale e CI del progetto se presente
							If Me.GUID <> Guid.Empty Then
								' Index 0 assumes the query returns a row. If it returns none, the
								' exception is logged, the flag stays False and the next call
								' tries again.
								parameters = relazioniTA.GetDataByMacchinaGUID(Me.GUID)(0)
								If Not parameters.IsGUIDProgettoNull Then ExtraParameters("GUIDP") = parameters.GUIDProgetto
								ExtraParameters("PROGETTO") = parameters.CI
								ExtraParameters("AZIENDA") = parameters.RagioneSociale
								ExtraParameters("GUIDP_AZIENDA") = parameters.GUIDAzienda
							End If
						Case Else
							'carico GUID macchina,CI macchina-progetto e RagioneSociale azienda
							parameters = relazioniTA.GetDataByDocGUID(Me.GUID)(0)
							If Not parameters.IsGUIDMacchinaNull Then ExtraParameters("GUIDP") = parameters.GUIDMacchina
							ExtraParameters("PROGETTO") = parameters.CI
							ExtraParameters("AZIENDA") = parameters.RagioneSociale
							If Not parameters.IsGUIDProgettoNull Then ExtraParameters("GUIDP_PROGETTO") = parameters.GUIDProgetto
							ExtraParameters("GUIDP_AZIENDA") = parameters.GUIDAzienda
					End Select
				End Using
				boLoadRelazioni = True
			Catch ex As Exception
				'LOG
				BaseApp.Current.GlobalLogger.Append(ex)
			End Try
		End Sub
		''' <summary>
		''' da richiamare nel costruttore
		''' </summary>
		''' <remarks></remarks>
		Protected Overridable Sub proInitializeMultiUser()
			' This is called from the constructor. It clears the cached authorisations and the
			' relations flag so they are rebuilt from the current GUID.
			cAutorizzazioneMinimaRichiesta = Nothing
			cAutorizzazioneUtente = Nothing
			boLoadRelazioni = False
		End Sub
		''' <summary>
		''' gestito il forward del bind
		''' </summary>
		''' <param name="sender"></param>
		''' <param name="e"></param>
		''' <remarks></remarks>
		Protected Overridable Sub OnControlBindingComplete(ByVal sender As Object, ByVal e As BindingCompleteEventArgs)
			'
			If Me.Events("eControlBindingComplete") IsNot Nothing Then
				RaiseEvent eControlBindingComplete(sender, e)
			End If
			'
			If (e.BindingCompleteContext = BindingCompleteContext.DataSourceUpdate) AndAlso e.BindingCompleteState = BindingCompleteState.Success AndAlso e.Binding.Control.Focused Then
				OnChangedFieldValue()
			End If

		End Sub
		''' <summary>
		''' eventi di Forward, sulla modifica dell'item selezionato
		''' Notare che deve essere modificato il modo in cui il databinding
		''' gestisce il forward dei campi, in quanto altrimenti (ad esempio) aggiornare
		''' il campo di un documento aperto non aggiornerebbe direttamente/istantaneamente
		''' anche lo stesso campo sulle liste visibili (essendo potenzialmente (o 
		''' direttamente in stato proprio) un altro documento)
		''' </summary>
		''' <remarks></remarks>
		Public Custom Event eControlBindingComplete As EventHandler(Of BindingCompleteEventArgs)
			AddHandler(ByVal value As EventHandler(Of BindingCompleteEventArgs))
				' Handlers live in the form's Events list under this key. OnControlBindingComplete
				' tests the same key before raising, so the key strings must match exactly.
				Dim handlers As EventHandler(Of BindingCompleteEventArgs) = CType(Me.Events("eControlBindingComplete"), EventHandler(Of BindingCompleteEventArgs))
				If handlers Is Nothing Then
					Me.Events.AddHandler("eControlBindingComplete", value)
				Else
					Me.Events("eControlBindingComplete") = CType([Delegate].Combine(handlers, value), EventHandler(Of BindingCompleteEventArgs))
				End If
			End AddHandler
			RemoveHandler(ByVal value As EventHandler(Of BindingCompleteEventArgs))
				Dim handlers As EventHandler(Of BindingCompleteEventArgs) = CType(Me.Events("eControlBindingComplete"), EventHandler(Of BindingCompleteEventArgs))
				If handlers Is Nothing Then
					Me.Events.RemoveHandler("eControlBindingComplete", value)
				Else
					Me.Events("eControlBindingComplete") = CType([Delegate].Remove(handlers, value), EventHandler(Of BindingCompleteEventArgs))
				End If
			End RemoveHandler
			RaiseEvent(ByVal sender As Object, ByVal e As BindingCompleteEventArgs)
				Dim handlers As EventHandler(Of BindingCompleteEventArgs) = CType(Me.Events("eControlBindingComplete"), EventHandler(Of BindingCompleteEventArgs))
				If handlers IsNot Nothing Then
					handlers.Invoke(sender, e)
				End If
			End RaiseEvent
		End Event
		Protected Overridable Sub OnControlFormatValue(ByVal sender As Object, ByVal e As ConvertEventArgs)
			If Me.Events("eControlFormatValue") IsNot Nothing Then
				RaiseEvent eControlFormatValue(sender, e)
			End If
		End Sub
		Public Custom Event eControlFormatValue As EventHandler(Of ConvertEventArgs)
			AddHandler(ByVal value As EventHandler(Of ConvertEventArgs))
				Dim handlers As EventHandler(Of ConvertEventArgs) = CType(Me.Events("eControlFormatValue"), EventHandler(Of ConvertEventArgs))
				If handlers Is Nothing Then
					Me.Events.AddHandler("eControlFormatValue", value)
				Else
					Me.Events("eControlFormatValue") = CType([Delegate].Combine(handlers, value), EventHandler(Of ConvertEventArgs))
				End If
			End AddHandler
			RemoveHandler(ByVal value As EventHandler(Of ConvertEventArgs))
				Dim handlers As EventHandler(Of ConvertEventArgs) = CType(Me.Events("eControlFormatValue"), EventHandler(Of ConvertEventArgs))
				If handlers Is Nothing Then
					Me.Events.RemoveHandler("eControlFormatValue", value)
				Else
					Me.Events("eControlFormatValue") = CType([Delegate].Remove(handlers, value), EventHandler(Of ConvertEventArgs))
				End If
			End RemoveHandler
			RaiseEvent(ByVal sender As Object, ByVal e As ConvertEventArgs)
				Dim handlers As EventHandler(Of ConvertEventArgs) = CType(Me.Events("eControlFormatValue"), EventHandler(Of ConvertEventArgs))
				If handlers IsNot Nothing Then
					handlers.Invoke(sender, e)
				End If
			End RaiseEvent
		End Event

		''' <summary>
		''' NON comprende la gestione
		''' </summary>
		''' <param name="sender"></param>
		''' <param name="e"></param>
		''' <remarks></remarks>
		Protected Overridable Sub OnControlParseValue(ByVal sender As Object, ByVal e As ConvertEventArgs)
			'
			If sender IsNot Nothing AndAlso TypeOf sender Is Binding Then
				'
				sLastParseField = CType(sender, Binding).BindingMemberInfo.BindingField
				' This records the field and the raw value before subscribers run. A subscriber
				' that changes e.Value does not change what OnChangedFieldValue later reports.
				objLastParseValue = e.Value
			End If
			'
			If Me.Events("eControlParseValue") IsNot Nothing Then
				RaiseEvent eControlParseValue(sender, e)
			End If
		End Sub
		Public Custom Event eControlParseValue As EventHandler(Of ConvertEventArgs)
			AddHandler(ByVal value As EventHandler(Of ConvertEventArgs))
				Dim handlers As EventHandler(Of ConvertEventArgs) = CType(Me.Events("eControlParseValue"), EventHandler(Of ConvertEventArgs))
				If handlers Is Nothing Then
					Me.Events.AddHandler("eControlParseValue", value)
				Else
					Me.Events("eControlParseValue") = CType([Delegate].Combine(handlers, value), EventHandler(Of ConvertEventArgs))
				End If
			End AddHandler
			RemoveHandler(ByVal value As EventHandler(Of ConvertEventArgs))
				Dim handlers As EventHandler(Of ConvertEventArgs) = CType(Me.Events("eControlParseValue"), EventHandler(Of ConvertEventArgs))
				If handlers Is Nothing Then
					Me.Events.RemoveHandler("eControlParseValue", value)
				Else
					Me.Events("eControlParseValue") = CType([Delegate].Remove(handlers, value), EventHandler(Of ConvertEventArgs))
				End If
			End RemoveHandler
			RaiseEvent(ByVal sender As Object, ByVal e As ConvertEventArgs)
				Dim handlers As EventHandler(Of ConvertEventArgs) = CType(Me.Events("eControlParseValue"), EventHandler(Of ConvertEventArgs))
				If handlers IsNot Nothing Then
					handlers.Invoke(sender, e)
				End If
			End RaiseEvent
		End Event
		''' <summary>
		''' viene notificata la modifica di un valore (campo esistente sulla tabella
		'''  corrente).
		''' NOTIFICHE SOLO SULLA TABELLA ATTUALE!!!
		''' viene richiamato (se esiste) il codice di modifica del campo, solo se
		'''  ESISTE UN BINDING CHE IDENTIFICA LA TABELLA CORRENTE!!!
		''' </summary>
		''' <param name="sCampo">nome del campo modificato</param>
		''' <param name="objValore">valore del campo</param>
		''' <remarks></remarks>
		Friend Overridable Function OnChangedFieldValue(ByVal sCampo As String, ByVal objValore As Object) As String
			If Not String.IsNullOrEmpty(sCampo) Then
				'se ci sono messaggi di errore non validi => errore
				'
				If Me.Events("eChangedFieldValue") IsNot Nothing Then
					'raise receiver event...
					Dim fvccea As New FieldValueCancelEventArgs(sCampo, objValore)
					'
					'lancio dell'evento (se presenti receiver)
					RaiseEvent eChangedFieldValue(Me, fvccea)
					'
					Return fvccea.ErrorMessage
				Else
					'
					'nessun receiver => default valido
					Return String.Empty
				End If
			Else
				'errore di passaggio parametri, nome campo non indicato
				Return String.Empty
			End If
		End Function
		''' <summary>
		''' gestione normale di modifica del valore =>
		'''   notifica al canale che il valore non è stato validato =>
		'''     provvede a verificare se si è in uno stato di modifica =>
		'''     modifica della toolbar
		'''   si provvede però anche a richiamare il codice standard
		'''   notificato dalla successiva versione!!!
		''' </summary>
		''' <remarks></remarks>
		Friend Overridable Function OnChangedFieldValue() As String
			If Not String.IsNullOrEmpty(sLastParseField) Then
				Dim sError As String = OnChangedFieldValue(sLastParseField, objLastParseValue)
				'
				'modifica intervenuta => gestita tramite special
				boIsModi = True
				' The delegate receives FieldValueCancelEventArgs here, EventArgs.Empty after a
				' save and DataRowChangeEventArgs from the row handlers. Targets must accept any
				' EventArgs.
				If IsModiChangedDelegate IsNot Nothing Then
					'
					'notifica agli observer
					Dim fvccea As New FieldValueCancelEventArgs(sLastParseField, objLastParseValue)
					'
					'aggiunta del risultato
					fvccea.ErrorMessage = sError
					'
					'richiamo del evento (cambiamento possibile dello stato
					'grazie a pseudo-notifica interna al dataset
					IsModiChangedDelegate.Invoke(Me, fvccea)
				End If
				sLastParseField = String.Empty
				objLastParseValue = Nothing
				'
				Return sError
			Else
				Return String.Empty
			End If
		End Function

		Public Custom Event eChangedFieldValue As EventHandler(Of FieldValueCancelEventArgs)
			AddHandler(ByVal value As EventHandler(Of FieldValueCancelEventArgs))
				Dim handlers As EventHandler(Of FieldValueCancelEventArgs) = CType(Me.Events("eChangedFieldValue"), EventHandler(Of FieldValueCancelEventArgs))
				If handlers Is Nothing Then
					Me.Events.AddHandler("eChangedFieldValue", value)
				Else
					Me.Events("eChangedFieldValue") = CType([Delegate].Combine(handlers, value), EventHandler(Of FieldValueCancelEventArgs))
				End If
			End AddHandler
			RemoveHandler(ByVal value As EventHandler(Of FieldValueCancelEventArgs))
				Dim handlers As EventHandler(Of FieldValueCancelEventArgs) = CType(Me.Events("eChangedFieldValue"), EventHandler(Of FieldValueCancelEventArgs))
				If handlers Is Nothing Then
					Me.Events.RemoveHandler("eChangedFieldValue", value)
				Else
					Me.Events("eChangedFieldValue") = CType([Delegate].Remove(handlers, value), EventHandler(Of FieldValueCancelEventArgs))
				End If
			End RemoveHandler
			RaiseEvent(ByVal sender As Object, ByVal e As FieldValueCancelEventArgs)
				Dim handlers As EventHandler(Of FieldValueCancelEventArgs) = CType(Me.Events("eChangedFieldValue"), EventHandler(Of FieldValueCancelEventArgs))
				If handlers IsNot Nothing Then
					handlers.Invoke(sender, e)
				End If
			End RaiseEvent
		End Event

		''' <summary>
		''' notifica alle classi derivate la necessità di verificare il campo indicato
		''' </summary>
		''' <param name="sCampo"></param>
		''' <param name="objValore"></param>
		''' <returns></returns>
		''' <remarks></remarks>
		Friend Overridable Function OnValidateFieldValue(ByVal sCampo As String, ByVal objValore As Object) As String
			'se ci sono messaggi di errore non validi => errore
			'
			If Me.Events("eValidateFieldValue") IsNot Nothing Then
				'raise receiver event...
				Dim fvccea As New FieldValueCancelEventArgs(sCampo, objValore)
				'
				'lancio dell'evento (se presenti receiver)
				RaiseEvent eValidateFieldValue(Me, fvccea)
				'
				Return fvccea.ErrorMessage
			Else
				'
				'nessun receiver => default valido
				Return String.Empty
			End If
		End Function
		Public Custom Event eValidateFieldValue As EventHandler(Of FieldValueCancelEventArgs)
			AddHandler(ByVal value As EventHandler(Of FieldValueCancelEventArgs))
				Dim handlers As EventHandler(Of FieldValueCancelEventArgs) = CType(Me.Events("eValidateFieldValue"), EventHandler(Of FieldValueCancelEventArgs))
				If handlers Is Nothing Then
					Me.Events.AddHandler("eValidateFieldValue", value)
				Else
					Me.Events("eValidateFieldValue") = CType([Delegate].Combine(handlers, value), EventHandler(Of FieldValueCancelEventArgs))
				End If
			End AddHandler
			RemoveHandler(ByVal value As EventHandler(Of FieldValueCancelEventArgs))
				Dim handlers As EventHandler(Of FieldValueCancelEventArgs) = CType(Me.Events("eValidateFieldValue"), EventHandler(Of FieldValueCancelEventArgs))
				If handlers Is Nothing Then
					Me.Events.RemoveHandler("eValidateFieldValue", value)
				Else
					Me.Events("eValidateFieldValue") = CType([Delegate].Remove(handlers, value), EventHandler(Of FieldValueCancelEventArgs))
				End If
			End RemoveHandler
			RaiseEvent(ByVal sender As Object, ByVal e As FieldValueCancelEventArgs)
				Dim handlers As EventHandler(Of FieldValueCancelEventArgs) = CType(Me.Events("eValidateFieldValue"), EventHandler(Of FieldValueCancelEventArgs))
				If handlers IsNot Nothing Then
					handlers.Invoke(sender, e)
				End If
			End RaiseEvent
		End Event

		Friend Function OnAfterNewItem(ByVal row As System.Data.DataRow) As Boolean
			' With no subscribers the result is True. A subscriber vetoes by setting Cancel.
			If Me.Events("eAfterNewItem") IsNot Nothing Then
				Dim foccea As New FactoryConsumerCancelEventArgs(row)
				RaiseEvent eAfterNewItem(Me, foccea)

				Return Not foccea.Cancel
			Else
				Return True
			End If
		End Function
		''' <summary>
		''' notifica che è stato ricaricato l'intero dataset!!!
		''' </summary>
		''' <remarks></remarks>
		Friend Function OnAfterNewItem() As Boolean
			If Me.Events("eAfterNewItem") IsNot Nothing Then
				Dim foccea As New FactoryConsumerCancelEventArgs()
				RaiseEvent eAfterNewItem(Me, foccea)
				Return Not foccea.Cancel
			Else
				Return True
			End If
		End Function
		Public Custom Event eAfterNewItem As EventHandler(Of FactoryConsumerCancelEventArgs) Implements IFactoryConsumerState.eAfterNewItem
			AddHandler(ByVal value As EventHandler(Of FactoryConsumerCancelEventArgs))
				Dim handlers As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Me.Events("eAfterNewItem"), EventHandler(Of FactoryConsumerCancelEventArgs))
				If handlers Is Nothing Then
					Me.Events.AddHandler("eAfterNewItem", value)
				Else
					Me.Events("eAfterNewItem") = CType([Delegate].Combine(handlers, value), EventHandler(Of FactoryConsumerCancelEventArgs))
				End If
			End AddHandler
			RemoveHandler(ByVal value As EventHandler(Of FactoryConsumerCancelEventArgs))
				Dim handlers As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Me.Events("eAfterNewItem"), EventHandler(Of FactoryConsumerCancelEventArgs))
				If handlers Is Nothing Then
					Me.Events.RemoveHandler("eAfterNewItem", value)
				Else
					Me.Events("eAfterNewItem") = CType([Delegate].Remove(handlers, value), EventHandler(Of FactoryConsumerCancelEventArgs))
				End If
			End RemoveHandler
			RaiseEvent(ByVal sender As Object, ByVal e As FactoryConsumerCancelEventArgs)
				Dim handlers As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Me.Events("eAfterNewItem"), EventHandler(Of FactoryConsumerCancelEventArgs))
				If handlers IsNot Nothing Then
					handlers.Invoke(sender, e)
				End If
			End RaiseEvent
		End Event

		Friend Function OnAfterSync(ByVal row As System.Data.DataRow) As Boolean
			If Me.Events("eAfterSync") IsNot Nothing Then
				Dim foccea As New FactoryConsumerCancelEventArgs(row)
				RaiseEvent eAfterSync(Me, foccea)
				Return Not foccea.Cancel
			Else
				Return True
			End If
		End Function
		Friend Function OnAfterSync() As Boolean
			If Me.Events("eAfterSync") IsNot Nothing Then
				Dim foccea As New FactoryConsumerCancelEventArgs()
				RaiseEvent eAfterSync(Me, foccea)
				Return Not foccea.Cancel
			Else
				Return True
			End If
		End Function
		Public Custom Event eAfterSync As EventHandler(Of FactoryConsumerCancelEventArgs) Implements IFactoryConsumerState.eAfterSync
			AddHandler(ByVal value As EventHandler(Of FactoryConsumerCancelEventArgs))
				Dim handlers As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Me.Events("eAfterSync"), EventHandler(Of FactoryConsumerCancelEventArgs))
				If handlers Is Nothing Then
					Me.Events.AddHandler("eAfterSync", value)
				Else
					Me.Events("eAfterSync") = CType([Delegate].Combine(handlers, value), EventHandler(Of FactoryConsumerCancelEventArgs))
				End If
			End AddHandler
			RemoveHandler(ByVal value As EventHandler(Of FactoryConsumerCancelEventArgs))
				Dim handlers As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Me.Events("eAfterSync"), EventHandler(Of FactoryConsumerCancelEventArgs))
				If handlers Is Nothing Then
					Me.Events.RemoveHandler("eAfterSync", value)
				Else
					Me.Events("eAfterSync") = CType([Delegate].Remove(handlers, value), EventHandler(Of FactoryConsumerCancelEventArgs))
				End If
			End RemoveHandler
			RaiseEvent(ByVal sender As Object, ByVal e As FactoryConsumerCancelEventArgs)
				Dim handlers As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Me.Events("eAfterSync"), EventHandler(Of FactoryConsumerCancelEventArgs))
				If handlers IsNot Nothing Then
					handlers.Invoke(sender, e)
				End If
			End RaiseEvent
		End Event
		Friend Function OnAfterUpdate(ByVal row As System.Data.DataRow) As Boolean
			If Me.Events("eAfterUpdate") IsNot Nothing Then
				Dim foccea As New FactoryConsumerCancelEventArgs(row)
				RaiseEvent eAfterUpdate(Me, foccea)
				Return Not foccea.Cancel
			Else
				Return True
			End If
		End Function
		Friend Function OnAfterUpdate() As Boolean
			If Me.Events("eAfterUpdate") IsNot Nothing Then
				Dim foccea As New FactoryConsumerCancelEventArgs()
				RaiseEvent eAfterUpdate(Me, foccea)
				Return Not foccea.Cancel
			Else
				Return True
			End If
		End Function
		Public Custom Event eAfterUpdate As EventHandler(Of FactoryConsumerCancelEventArgs) Implements IFactoryConsumerState.eAfterUpdate
			AddHandler(ByVal value As EventHandler(Of FactoryConsumerCancelEventArgs))
				Dim handlers As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Me.Events("eAfterUpdate"), EventHandler(Of FactoryConsumerCancelEventArgs))
				If handlers Is Nothing Then
					Me.Events.AddHandler("eAfterUpdate", value)
				Else
					Me.Events("eAfterUpdate") = CType([Delegate].Combine(handlers, value), EventHandler(Of FactoryConsumerCancelEventArgs))
				End If
			End AddHandler
			RemoveHandler(ByVal value As EventHandler(Of FactoryConsumerCancelEventArgs))
				Dim handlers As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Me.Events("eAfterUpdate"), EventHandler(Of FactoryConsumerCancelEventArgs))
				If handlers Is Nothing Then
					Me.Events.RemoveHandler("eAfterUpdate", value)
				Else
					Me.Events("eAfterUpdate") = CType([Delegate].Remove(handlers, value), EventHandler(Of FactoryConsumerCancelEventArgs))
				End If
			End RemoveHandler
			RaiseEvent(ByVal sender As Object, ByVal e As FactoryConsumerCancelEventArgs)
				Dim handlers As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Me.Events("eAfterUpdate"), EventHandler(Of FactoryConsumerCancelEventArgs))
				If handlers IsNot Nothing Then
					handlers.Invoke(sender, e)
				End If
			End RaiseEvent
		End Event

		Friend Function OnBeforeNewItem() As Boolean

			If Me.Events("eBeforeNewItem") IsNot Nothing Then
				Dim foccea As New System.ComponentModel.CancelEventArgs()
				RaiseEvent eBeforeNewItem(Me, foccea)
				Return Not foccea.Cancel
			Else
				Return True
			End If
		End Function
		Public Custom Event eBeforeNewItem As EventHandler(Of System.ComponentModel.CancelEventArgs) Implements IFactoryConsumerState.eBeforeNewItem
			AddHandler(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
				Dim handlers As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eBeforeNewItem"), EventHandler(Of System.ComponentModel.CancelEventArgs))
				If handlers Is Nothing Then
					Me.Events.AddHandler("eBeforeNewItem", value)
				Else
					Me.Events("eBeforeNewItem") = CType([Delegate].Combine(handlers, value), EventHandler(Of System.ComponentModel.CancelEventArgs))
				End If
			End AddHandler
			RemoveHandler(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
				Dim handlers As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eBeforeNewItem"), EventHandler(Of System.ComponentModel.CancelEventArgs))
				If handlers Is Nothing Then
					Me.Events.RemoveHandler("eBeforeNewItem", value)
				Else
					Me.Events("eBeforeNewItem") = CType([Delegate].Remove(handlers, value), EventHandler(Of System.ComponentModel.CancelEventArgs))
				End If
			End RemoveHandler
			RaiseEvent(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
				Dim handlers As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eBeforeNewItem"), EventHandler(Of System.ComponentModel.CancelEventArgs))
				If handlers IsNot Nothing Then
					handlers.Invoke(sender, e)
				End If
			End RaiseEvent
		End Event
		Friend Function OnBeforeSync() As Boolean
			If Me.Events("eBeforeSync") IsNot Nothing Then
				Dim foccea As New System.ComponentModel.CancelEventArgs()
				RaiseEvent eBeforeSync(Me, foccea)
				Return Not foccea.Cancel
			Else
				Return True
			End If
		End Function
		Public Custom Event eBeforeSync As EventHandler(Of System.ComponentModel.CancelEventArgs) Implements IFactoryConsumerState.eBeforeSync
			AddHandler(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
				Dim handlers As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eBeforeSync"), EventHandler(Of System.ComponentModel.CancelEventArgs))
				If handlers Is Nothing Then
					Me.Events.AddHandler("eBeforeSync", value)
				Else
					Me.Events("eBeforeSync") = CType([Delegate].Combine(handlers, value), EventHandler(Of System.ComponentModel.CancelEventArgs))
				End If
			End AddHandler
			RemoveHandler(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
				Dim handlers As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eBeforeSync"), EventHandler(Of System.ComponentModel.CancelEventArgs))
				If handlers Is Nothing Then
					Me.Events.RemoveHandler("eBeforeSync", value)
				Else
					Me.Events("eBeforeSync") = CType([Delegate].Remove(handlers, value), EventHandler(Of System.ComponentModel.CancelEventArgs))
				End If
			End RemoveHandler
			RaiseEvent(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
				Dim handlers As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eBeforeSync"), EventHandler(Of System.ComponentModel.CancelEventArgs))
				If handlers IsNot Nothing Then
					handlers.Invoke(sender, e)
				End If
			End RaiseEvent
		End Event
		''' <summary>
		''' notifica di sincronismo (per gli elementi interessati all'evento,
		'''  modifica della toolbar della lista di appartenenza)
		''' </summary>
		''' <remarks></remarks>
		Friend Function OnBeforeUpdate() As Boolean
			'evento before update
			If Me.Events("eBeforeUpdate") IsNot Nothing Then
				Dim foccea As New System.ComponentModel.CancelEventArgs()
				RaiseEvent eBeforeUpdate(Me, foccea)
				Return Not foccea.Cancel
			Else
				Return True
			End If
		End Function
		Public Custom Event eBeforeUpdate As EventHandler(Of System.ComponentModel.CancelEventArgs) Implements IFactoryConsumerState.eBeforeUpdate
			AddHandler(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
				Dim handlers As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eBeforeUpdate"), EventHandler(Of System.ComponentModel.CancelEventArgs))
				If handlers Is Nothing Then
					Me.Events.AddHandler("eBeforeUpdate", value)
				Else
					Me.Events("eBeforeUpdate") = CType([Delegate].Combine(handlers, value), EventHandler(Of System.ComponentModel.CancelEventArgs))
				End If
			End AddHandler
			RemoveHandler(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
				Dim handlers As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eBeforeUpdate"), EventHandler(Of System.ComponentModel.CancelEventArgs))
				If handlers Is Nothing Then
					Me.Events.RemoveHandler("eBeforeUpdate", value)
				Else
					Me.Events("eBeforeUpdate") = CType([Delegate].Remove(handlers, value), EventHandler(Of System.ComponentModel.CancelEventArgs))
				End If
			End RemoveHandler
			RaiseEvent(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
				Dim handlers As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eBeforeUpdate"), EventHandler(Of System.ComponentModel.CancelEventArgs))
				If handlers IsNot Nothing Then
					handlers.Invoke(sender, e)
				End If
			End RaiseEvent
		End Event
		Friend Function OnInitExternal() As Boolean
			'evento init
			If Me.Events("eInitExternal") IsNot Nothing Then
				Dim foccea As New System.ComponentModel.CancelEventArgs()
				RaiseEvent eInitExternal(Me, foccea)
				Return Not foccea.Cancel
			Else
				Return True
			End If
		End Function
		Public Custom Event eInitExternal As EventHandler(Of System.ComponentModel.CancelEventArgs) Implements IFactoryConsumerState.eInitExternal
			AddHandler(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
				Dim handlers As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eInitExternal"), EventHandler(Of System.ComponentModel.CancelEventArgs))
				If handlers Is Nothing Then
					Me.Events.AddHandler("eInitExternal", value)
				Else
					Me.Events("eInitExternal") = CType([Delegate].Combine(handlers, value), EventHandler(Of System.ComponentModel.CancelEventArgs))
				End If
			End AddHandler
			RemoveHandler(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
				Dim handlers As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eInitExternal"), EventHandler(Of System.ComponentModel.CancelEventArgs))
				If handlers Is Nothing Then
					Me.Events.RemoveHandler("eInitExternal", value)
				Else
					Me.Events("eInitExternal") = CType([Delegate].Remove(handlers, value), EventHandler(Of System.ComponentModel.CancelEventArgs))
				End If
			End RemoveHandler
			RaiseEvent(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
				Dim handlers As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eInitExternal"), EventHandler(Of System.ComponentModel.CancelEventArgs))
				If handlers IsNot Nothing Then
					handlers.Invoke(sender, e)
				End If
			End RaiseEvent
		End Event
		''' <summary>
		''' Subscribers receive the command and data object before Fill, so they can adjust the
		''' command first.
		''' </summary>
		Friend Sub OnSync(ByRef command As DataObjectCommand,
		                  ByRef oggetto As IDataObject(Of System.Data.DataSet))
			If Me.Events("eSync") IsNot Nothing Then
				Dim e As New FactoryConsumerOperationEventArgs(command, oggetto)
				RaiseEvent eSync(Me, e)
			End If
		End Sub
		Public Custom Event eSync As EventHandler(Of FactoryConsumerOperationEventArgs) Implements IFactoryConsumerState.eSync
			AddHandler(ByVal value As EventHandler(Of FactoryConsumerOperationEventArgs))
				Dim handlers As EventHandler(Of FactoryConsumerOperationEventArgs) = CType(Me.Events("eSync"), EventHandler(Of FactoryConsumerOperationEventArgs))
				If handlers Is Nothing Then
					Me.Events.AddHandler("eSync", value)
				Else
					Me.Events("eSync") = CType([Delegate].Combine(handlers, value), EventHandler(Of FactoryConsumerOperationEventArgs))
				End If
			End AddHandler
			RemoveHandler(ByVal value As EventHandler(Of FactoryConsumerOperationEventArgs))
				Dim handlers As EventHandler(Of FactoryConsumerOperationEventArgs) = CType(Me.Events("eSync"), EventHandler(Of FactoryConsumerOperationEventArgs))
				If handlers Is Nothing Then
					Me.Events.RemoveHandler("eSync", value)
				Else
					Me.Events("eSync") = CType([Delegate].Remove(handlers, value), EventHandler(Of FactoryConsumerOperationEventArgs))
				End If
			End RemoveHandler
			RaiseEvent(ByVal sender As Object, ByVal e As FactoryConsumerOperationEventArgs)
				Dim handlers As EventHandler(Of FactoryConsumerOperationEventArgs) = CType(Me.Events("eSync"), EventHandler(Of FactoryConsumerOperationEventArgs))
				If handlers IsNot Nothing Then
					handlers.Invoke(sender, e)
				End If
			End RaiseEvent
		End Event
		'
		Friend Sub OnUpdate(ByRef command As DataObjectCommand,
		                    ByRef oggetto As IDataObject(Of System.Data.DataSet))
			' Subscribers receive the command and data object before Update runs.
			If Me.Events("eUpdate") IsNot Nothing Then
				Dim e As New FactoryConsumerOperationEventArgs(command, oggetto)
				RaiseEvent eUpdate(Me, e)
			End If
		End Sub
		Public Custom Event eUpdate As EventHandler(Of FactoryConsumerOperationEventArgs) Implements IFactoryConsumerState.eUpdate
			AddHandler(ByVal value As EventHandler(Of FactoryConsumerOperationEventArgs))
				Dim handlers As EventHandler(Of FactoryConsumerOperationEventArgs) = CType(Me.Events("eUpdate"), EventHandler(Of FactoryConsumerOperationEventArgs))
				If handlers Is Nothing Then
					Me.Events.AddHandler("eUpdate", value)
				Else
					Me.Events("eUpdate") = CType([Delegate].Combine(handlers, value), EventHandler(Of FactoryConsumerOperationEventArgs))
				End If
			End AddHandler
			RemoveHandler(ByVal value As EventHandler(Of FactoryConsumerOperationEventArgs))
				Dim handlers As EventHandler(Of FactoryConsumerOperationEventArgs) = CType(Me.Events("eUpdate"), EventHandler(Of FactoryConsumerOperationEventArgs))
				If handlers Is Nothing Then
					Me.Events.RemoveHandler("eUpdate", value)
				Else
					Me.Events("eUpdate") = CType([Delegate].Remove(handlers, value), EventHandler(Of FactoryConsumerOperationEventArgs))
				End If
			End RemoveHandler
			RaiseEvent(ByVal sender As Object, ByVal e As FactoryConsumerOperationEventArgs)
				Dim handlers As EventHandler(Of FactoryConsumerOperationEventArgs) = CType(Me.Events("eUpdate"), EventHandler(Of FactoryConsumerOperationEventArgs))
				If handlers IsNot Nothing Then
					handlers.Invoke(sender, e)
				End If
			End RaiseEvent
		End Event

		''' <summary>
		''' With no subscribers this returns False, so an unhandled command reads as failed.
		''' </summary>
		Protected Function OnExecuteUICommand(ByVal sender As Object, ByVal sName As String, ByVal objValue As Object) As Boolean
			Dim boResult As Boolean = False
			If Me.Events("ExecuteUICommand") IsNot Nothing Then
				Dim e As New ExecuteUICommandCancelEventArgs(sName, objValue)
				RaiseEvent ExecuteUICommand(sender, e)
				boResult = Not e.Cancel
			End If
			Return boResult
		End Function
		Public Custom Event ExecuteUICommand As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) Implements ISupportContextMenuClickAndOpening.ExecuteUICommand
			AddHandler(ByVal value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
				Dim handlers As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
				If handlers Is Nothing Then
					Me.Events.AddHandler("ExecuteUICommand", value)
				Else
					Me.Events("ExecuteUICommand") = CType([Delegate].Combine(handlers, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
				End If
			End AddHandler
			RemoveHandler(ByVal value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
				Dim handlers As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
				If handlers Is Nothing Then
					Me.Events.RemoveHandler("ExecuteUICommand", value)
				Else
					Me.Events("ExecuteUICommand") = CType([Delegate].Remove(handlers, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
				End If
			End RemoveHandler
			RaiseEvent(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs)
				Dim handlers As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
				If handlers IsNot Nothing Then
					handlers.Invoke(sender, e)
				End If
			End RaiseEvent
		End Event

		Protected Function OnDropDownOpeningUICommand(ByVal sender As Object, ByVal sName As String, ByVal objValue As Object) As Boolean Implements ISupportContextMenuClickAndOpening.OnDropDownOpeningUICommand
			Dim boResult As Boolean = False
			If Me.Events("DropDownOpeningUICommand") IsNot Nothing Then
				Dim e As New ExecuteUICommandCancelEventArgs(sName, objValue)
				RaiseEvent DropDownOpeningUICommand(sender, e)
				boResult = Not e.Cancel
			End If
			Return boResult
		End Function
		Public Custom Event DropDownOpeningUICommand As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) Implements ISupportContextMenuClickAndOpening.DropDownOpeningUICommand
			AddHandler(ByVal value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
				Dim handlers As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("DropDownOpeningUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
				If handlers Is Nothing Then
					Me.Events.AddHandler("DropDownOpeningUICommand", value)
				Else
					Me.Events("DropDownOpeningUICommand") = CType([Delegate].Combine(handlers, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
				End If
			End AddHandler
			RemoveHandler(ByVal value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
				Dim handlers As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("DropDownOpeningUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
				If handlers Is Nothing Then
					Me.Events.RemoveHandler("DropDownOpeningUICommand", value)
				Else
					Me.Events("DropDownOpeningUICommand") = CType([Delegate].Remove(handlers, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
				End If
			End RemoveHandler
			RaiseEvent(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs)
				Dim handlers As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("DropDownOpeningUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
				If handlers IsNot Nothing Then
					handlers.Invoke(sender, e)
				End If
			End RaiseEvent
		End Event

		''' <summary>
		''' 
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks>NON USATO </remarks>
		Public ReadOnly Property IsDel() As Boolean Implements IFactoryConsumerState.IsDel
			Get
				' This is True only when the dataset holds rows in the Deleted state.
				Return If(ConsumerDataSource Is Nothing, False, ConsumerDataSource.HasChanges(DataRowState.Deleted))
			End Get
		End Property
		''' <summary>
		''' init dell'oggetto
		''' </summary>
		''' <remarks>non posso utilizzare la tabella perchè sarebbe in conflitto con
		''' le proprietà obbligatorie della gestione MULTIUTENTE</remarks>
		Public Property IsInit() As Boolean Implements IFactoryConsumerState.IsInit
			Get
				Return boInit
			End Get
			Protected Set(ByVal Value As Boolean)
				boInit = Value
			End Set
		End Property
		''' <summary>
		''' bind dell'oggetto
		''' </summary>
		''' <remarks></remarks>
		Public Property IsBound() As Boolean Implements IFactoryConsumerState.IsBound
			Get
				Return boBound
			End Get
			Protected Set(ByVal value As Boolean)
				boBound = value
			End Set
		End Property
		''' <summary>
		''' Flag di modifica, da valutare con quello del dataset
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Overridable ReadOnly Property isModi As Boolean Implements IFactoryConsumerState.IsModi
			Get
				' Without a dataset this is always False, even if boIsModi is set. With a dataset,
				' either pending row changes or a field edit from OnChangedFieldValue make it
				' True.
				Return If(ConsumerDataSource Is Nothing, False, ConsumerDataSource.HasChanges Or boIsModi)
			End Get

		End Property

		Public Property IsModiChangedDelegate As EventHandler(Of EventArgs)
			Protected Get
				Return deleisModi
			End Get
			Set(ByVal Value As EventHandler(Of EventArgs))
				' Assigning Nothing clears every target. Any other value is added to the existing
				' ones, never replacing them.
				If Value Is Nothing Then
					deleisModi = Nothing
				ElseIf deleisModi Is Nothing Then
					deleisModi = Value
				Else
					deleisModi = CType([Delegate].Combine(deleisModi, Value), EventHandler(Of EventArgs))
				End If
			End Set
		End Property
		''' <summary>
		''' This always returns False, and the setter ignores its value.
		''' </summary>
		Public Overridable Property isNew() As Boolean Implements IFactoryConsumerState.IsNew
			Get
				Return False
			End Get
			Set(ByVal value As Boolean)
			End Set
		End Property
		'
		' necessita loop di Register dei bnd.Delegate, risotto nella lista di
		' appartenenza!!! (delegate per gestire il refresh dei campi in ognuna delle
		'finestre collegate)
		'
		Public Property isSync() As Boolean Implements IFactoryConsumerState.IsSync
			Get
				Return boSync
			End Get
			Set(ByVal value As Boolean)
				If value <> boSync Then
					boSync = value
				End If
			End Set
		End Property
		'
		' in caso di lista, si provvede ad aggiungere un elemento vuoto ed a 
		'  modificare la lista stessa,
		' Nel caso di docimento => 
		'   viene eliminata la copia corrente e viene caricato lo Struttura
		'   originale!!! (per gestire il caso in cui l'utente lanci altre finestre
		'   modificando parzialmente i dati prima di verificare se le modifiche apportate
		'   vadano bene o meno)
		''' <summary>
		''' Crea un nuovo item (vuoto)
		''' NON... implementare le notifiche legate al cambiamento del numero di elementi
		''' contenuti nella collection, in quanto la proprietà indica le modifiche
		''' legate ai
		''' </summary>
		''' <remarks></remarks>
		Public Overridable Function NewItem() As Boolean Implements IFactoryConsumerState.NewItem
			' Creating a new item is not supported here and always returns False.
			Return False
		End Function
		''' <summary>
		''' carica l'oggetto dal medium originale
		''' </summary>
		''' <remarks></remarks>
		Protected Overridable Function proInit() As Boolean Implements IFactoryConsumerState.proInit
			' Init runs once. A derived class may assign factory or ConsumerDataSource beforehand,
			' and these defaults apply only where those are still Nothing.
			If Not IsInit Then
				If factory Is Nothing Then
					'crea la factory
					Me.factory = New DataObjectFactory(FactoryConfiguration, Me.FactoryDataPath)
				End If
				If ConsumerDataSource Is Nothing Then
					ConsumerDataSource = New DataSet
				End If
				'gestore dello stato isModi!
				Me.IsModiChangedDelegate = AddressOf frmDoc_isModiChanged
				'
				'Gestione dell'E V E N T =>
				If Me.OnInitExternal() Then
					'costruzione del binding della tabella
					bsOggetto = New BindingSource
					bsOggetto.DataSource = ConsumerDataSource
					bsOggetto.DataMember = Me.DataMemberTable
				Else
					'return falso (init non effettuato!!)
					Return IsInit
				End If
			End If
			'set dell'init corretto
			IsInit = True
			Return IsInit
		End Function

		''' <summary>
		''' gestione di BindControls
		''' </summary>
		''' <remarks></remarks>
		Protected Overridable Function proBindControls() As Boolean Implements IFactoryConsumerState.proBindControls
			' Binding happens once. Later calls to Sync refill the same dataset, and the existing
			' bindings follow it through bsOggetto.
			If Not IsBound Then
				'Il form corrente contiene SOLO ed esclusivamente i dati delll'oggetto corrente...
				'
				'DIRECT BIND AT FORM LEVEL!!!
				For Each ctrl As Control In Me.Controls
					proLoopBind(ctrl)
				Next
			Else
				Return IsBound
			End If
			IsBound = True
			Return IsBound
		End Function

		''' <summary>
		''' sincronizzazione del documento con il medium originale
		''' </summary>
		''' <remarks></remarks>
		Public Overridable Function Sync() As Boolean
			Dim boResult As Boolean = False
			If IsInit AndAlso OnBeforeSync() Then
				proDSTablesAddRemoveEventHandlers(False)
				Dim oggetto As IDataObject(Of DataSet) = factory.Create(Of DataSet)(DataMemberTable)
				' The command name is derived from the table. For example, "FascicoloTecnico"
				' gives "DOC.SyncFascicoloTecnico". It fills both the document table and
				' "Statistiche".
				Dim sCommand As String = String.Format("DOC.Sync{0}", DataMemberTable)
				Using cmd As New DataObjectCommand(sCommand, GUID, New String() {DataMemberTable, "Statistiche"})
					OnSync(cmd, oggetto)
					oggetto.Fill(ConsumerDataSource, cmd)
				End Using
				' isSync is set even if an eAfterSync subscriber cancels. The return value
				' reflects only OnAfterSync.
				isSync = True
				proBindControls()
				boResult = OnAfterSync()
				proUpdateTitle()
				' Row handlers are attached after the fill and binding, so rows loaded by Sync
				' raise no change notifications.
				proDSTablesAddRemoveEventHandlers(True)
			End If
			Return boResult
		End Function

		''' <summary>
		''' salvataggio del documento sul medium originale
		''' </summary>
		''' <remarks></remarks>
		Public Function UpdateItem() As Boolean
			' Save only runs after init and when there are changes. Otherwise it returns False and
			' changes nothing, except for the isModi reset below.
			Dim boResult As Boolean = False
			If IsInit AndAlso isModi Then
				' Row handlers are detached during validation and save, so EndEdit and the update
				' do not fire isModi notifications halfway through. They are re-attached even when
				' validation fails.
				proDSTablesAddRemoveEventHandlers(False)
				' Validation reads the values shown in the controls, so it runs before EndEdit
				' commits them to the row.
				If proLoopValidation() Then
					bsOggetto.EndEdit()
					If OnBeforeUpdate() Then
						Dim oggetto As IDataObject(Of DataSet) = factory.Create(Of DataSet)(DataMemberTable)
						Dim sCommand As String = String.Format("DOC.Update{0}", DataMemberTable)
						Using cmd As New DataObjectCommand(sCommand, GUID, New String() {DataMemberTable, "Statistiche"})
							Dim boUpdated As Boolean = True
							' Exceptions raised inside the command arrive here, not as thrown
							' exceptions. The save counts as failed only when proERRUpdateItem
							' reports that it generated an error event.
							Dim excHandler As ExceptionThrownEventHandler(Of ExceptionThrownEventArgs) =
								Sub(sender As DataObjectCommand, e As ExceptionThrownEventArgs)
									If proERRUpdateItem(e.Exception) Then
										boUpdated = False
									End If
								End Sub
							cmd.KeyType = enKeyType.GUID
							AddHandler cmd.ExceptionThrown, excHandler
							OnUpdate(cmd, oggetto)
							oggetto.Update(ConsumerDataSource, cmd)
							' A command cancelled by an eUpdate subscriber skips OnAfterUpdate and
							' returns False.
							If boUpdated AndAlso Not cmd.Canceled Then
								boResult = OnAfterUpdate()
							End If
						End Using
					End If
				End If
				proDSTablesAddRemoveEventHandlers(True)
			End If
			' The modified flag is cleared when the save succeeded or when the dataset no longer
			' holds pending changes. Observers are then notified so the Save items can be
			' disabled.
			If boResult OrElse Not ConsumerDataSource.HasChanges Then
				boIsModi = False
				If IsModiChangedDelegate IsNot Nothing Then
					IsModiChangedDelegate.Invoke(Me, EventArgs.Empty)
				End If
			End If
			Return boResult
		End Function

#End Region 'IFactoryConsumerState - basic events

#Region "IFactoryConsumerState - overridable events"


		''' <summary>
		''' The defaults are empty, and derived forms supply the factory configuration, data path
		''' and table.
		''' </summary>
		Protected Overridable ReadOnly Property FactoryConfiguration() As String
			Get
				Return String.Empty
			End Get
		End Property

		''' <summary>
		''' An empty value makes Load skip init and sync, leaving the form read-only. The name also
		''' builds the command names, the title, the persist string and the error texts.
		''' </summary>
		Public Overridable ReadOnly Property DataMemberTable() As String Implements IFactoryConsumerState.DataMemberTable
			Get
				Return String.Empty
			End Get
		End Property
		Protected Overridable ReadOnly Property FactoryDataPath() As String
			Get
				Return String.Empty
			End Get
		End Property

		''' <summary>
		''' sorgente DATI Principale!!! (SEMPRE!!!)
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Property ConsumerDataSource() As System.Data.DataSet Implements IFactoryConsumerState.ConsumerDataSource
			Get
				Return dsConsumerDataSource
			End Get
			'proprietà di override del dataset
			Protected Set(ByVal value As System.Data.DataSet)
				dsConsumerDataSource = value
			End Set
		End Property
		''' <summary>
		''' dictionary di binding 
		''' </summary>
		''' <param name="sKey"></param>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Protected Overridable Default ReadOnly Property DataBindingItems(ByVal sKey As String) As Binding
			Get
				Dim oBinding As Binding = Nothing
				' Keys are column names. An unbound column returns Nothing.
				If Not dicDataBnd.TryGetValue(sKey, oBinding) Then
					Return Nothing
				Else
					Return oBinding
				End If
			End Get
		End Property
		''' <summary>
		''' dictionary di parametri esterni...
		''' </summary>
		''' <param name="sKey"></param>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Overridable Property ExtraParameters(ByVal sKey As String) As Object Implements IFactoryConsumerState.ExtraParameters
			Get
				' A missing key, or no dictionary at all, returns Nothing.
				Dim sender As Object = Nothing
				If dicExtraParameters IsNot Nothing AndAlso dicExtraParameters.Count > 0 Then
					If Not dicExtraParameters.TryGetValue(sKey, sender) Then
						Return Nothing
					End If
				End If
				'
				Return sender
			End Get
			Set(ByVal value As Object)
				' An empty key with Nothing clears and drops the whole dictionary. Any other pair
				' adds or overwrites its entry. A non-empty key with Nothing stores Nothing rather
				' than removing the entry.
				If (String.IsNullOrEmpty(sKey) And value Is Nothing) Then
					'svuotamento, azzeramento e libero l'objecto....
					'
					If dicExtraParameters IsNot Nothing Then
						dicExtraParameters.Clear()
						dicExtraParameters = Nothing
					End If
				Else
					'gestito!
					'
					If dicExtraParameters Is Nothing Then
						dicExtraParameters = New Dictionary(Of String, Object) From {{sKey, value}}
					ElseIf Not dicExtraParameters.ContainsKey(sKey) Then
						dicExtraParameters.Add(sKey, value)
					Else
						dicExtraParameters.Item(sKey) = value
					End If
				End If
			End Set
		End Property

#End Region 'IFactoryConsumerState - overridable events

#Region "DockContent - Persistence"

		Protected Overrides Function GetPersistString() As String
			' The format is "frmDoc,<table>,<guid>". An unsaved document gives
			' "frmDoc,Macchina,00000000-0000-0000-0000-000000000000". A table name containing a
			' comma would make the string ambiguous to split.
			Return "frmDoc," & Me.DataMemberTable & "," & Me.GUID.ToString
		End Function

#End Region 'DockContent - Persistence

#Region "Generale gestione codice form - All'uso sui form"

		''' <summary>
		''' Both branches use the table name alone. TabText also becomes the mail subject in
		''' ShareMe.
		''' </summary>
		Protected Overridable Sub proUpdateTitle()
			Dim sTitolo As String = String.Empty
			If Me.GUID = Guid.Empty Then
				'Nuovo fascicolo
				sTitolo += Me.DataMemberTable
			Else
				sTitolo += Me.DataMemberTable
			End If
			'
			'aggiornamento titolo del form
			'
			Me.Text = sTitolo
			Me.TabText = sTitolo
		End Sub
		Protected Overridable Function proEnsureVisibleInTree() As Boolean
			'
			'Richiesta selezione della macchina corrente nella treeStruttura
			'
			Dim boTreeSelected As Boolean = False
			' The key is the enum member's name.
			If ExtraParameters(enDefaultParameters.Tree.ToString) IsNot Nothing Then
				'ensure visibility
				'
				boTreeSelected = Framework.UI.FormManager.FormManager(Of WinManager).Current.EnsureVisibleInTree(ExtraParameters(enDefaultParameters.Tree.ToString))
			End If
			Return boTreeSelected
		End Function

		''' <summary>
		''' aggiunta degli eventi di loop
		''' </summary>
		''' <param name="boAdd"></param>
		''' <remarks></remarks>
		Protected Overridable Sub proDSTablesAddRemoveEventHandlers(ByVal boAdd As Boolean)
			' Adding twice doubles every notification, so each add must be paired with a remove.
			' Removing a handler that is not attached does nothing.
			If ConsumerDataSource IsNot Nothing AndAlso ConsumerDataSource.Tables.Count > 0 Then
				For Each tbl As DataTable In ConsumerDataSource.Tables
					If boAdd Then
						'aggiunta degli eventi
						AddHandler tbl.RowChanged, AddressOf ds_table_Row_Changed
						AddHandler tbl.RowDeleted, AddressOf ds_table_Row_Deleted
					Else
						'rimozione degli eventi
						RemoveHandler tbl.RowChanged, AddressOf ds_table_Row_Changed
						RemoveHandler tbl.RowDeleted, AddressOf ds_table_Row_Deleted
					End If
				Next
			End If
		End Sub
		''' <summary>
		''' <key>ERR_017</key> 
		''' Da richiamare in caso di richiesta di chiusura con dato non salvato
		''' </summary>
		''' <remarks></remarks>
		Protected Overridable Function proERRUnsaved() As Boolean
			' The argument is the lowercased table, a space and CI. For example, table "Macchina"
			' with CI "M12" gives "macchina M12". A False result lets the form close without
			' asking.
			Return BaseApp.Current.EventMan.Generate(200, Me.DataMemberTable.ToLower + " " + Me.CI)
		End Function
		''' <summary>
		''' <key>ERR_018</key>
		''' Da richiamare in caso di errore in fasi di validazione
		''' </summary>
		''' <param name="sDettagli">dettaglio errori ottenuto dalla validazione</param>
		''' <remarks></remarks>
		Protected Overridable Function proERRValidation(ByVal sDettagli As String) As Boolean
			'MSG - Anomalia durante la validazione della tabella <«tablename»>
			'Dettagli: <«tablename»> 
			' <Dettaglio errore> 
			Return BaseApp.Current.EventMan.Generate(201, Me.DataMemberTable.ToLower + " " + Me.CI, sDettagli)
		End Function
		''' <summary>
		''' <key>ERR_019</key> 
		''' Da richiamare in caso di errore in fase di UpDate del DATO
		''' </summary>
		''' <remarks></remarks>
		Protected Overridable Function proERRUpdateItem(ByVal ex As Exception) As Boolean
			' Nothing gives event 202, a concurrency conflict gives 210, and any other exception
			' gives 209. True means an event was generated, and UpdateItem treats that as a failed
			' save.
			If ex Is Nothing Then
				Return BaseApp.Current.EventMan.Generate(202, Me.DataMemberTable.ToLower + " " + Me.CI)
			Else
				If TypeOf (ex) Is DBConcurrencyException Then
					'
					' ERR_05A [*A]
					' Pagina: "NOME_PAGINA", codice ""TIPO_OGGETTO"" "ID_OGGETTO" non è stato aggiornato perché è stato modificato da un altro utente.
					Return BaseApp.Current.EventMan.Generate(210, ex, DataMemberTable.ToLower + " " + Me.CI)
				Else
					'
					Return BaseApp.Current.EventMan.Generate(209, ex, Me.DataMemberTable.ToLower + " " + Me.CI)
				End If
			End If
		End Function

		''' <summary>
		''' esegue la validazione dei dati contenuti nella maschera
		''' </summary>
		''' <returns></returns>
		''' <remarks></remarks>
		Protected Overridable Function proLoopValidation() As Boolean
			'
			Dim sbErrors As StringBuilder = Nothing
			' Every bound field is checked even after the first error, so all error icons appear.
			' Messages are joined with newlines. The result is invalid only if proERRValidation
			' actually generated the event.
			Dim boValid As Boolean = True
			'
			For Each sKey As String In dicDataBnd.Keys
				Dim sError As String = proValidateField(sKey)
				If Not String.IsNullOrEmpty(sError) Then
					If sbErrors Is Nothing Then
						sbErrors = New StringBuilder(sError)
					Else
						sbErrors.AppendLine().Append(sError)
					End If
				End If
			Next
			If sbErrors IsNot Nothing Then
				boValid = Not proERRValidation(sbErrors.ToString)
			End If
			Return boValid
		End Function
		''' <summary>
		''' The value is read from the control property named by the binding, which is the value on
		''' screen, not the value in the row. An empty result clears the tooltip and icon for that
		''' control.
		''' </summary>
		Protected Overridable Function proValidateField(ByVal sCampo As String) As String
			Dim sError As String = String.Empty
			'ad ogni ciclo: se ci sono messaggi di errore generati
			' => ERR
			Dim bndCurr As Binding = Me.DataBindingItems(sCampo)
			'
			If bndCurr IsNot Nothing AndAlso bndCurr.Control IsNot Nothing Then
				'recupero del controllo collegato
				'
				Dim vlType As Type = bndCurr.Control.GetType
				Dim pi As Reflection.PropertyInfo = vlType.GetProperty(bndCurr.PropertyName)
				Dim vl As Object = pi.GetValue(bndCurr.Control, Nothing)
				'direct validate new value
				sError = Me.OnValidateFieldValue(sCampo, vl)
				If Not String.IsNullOrEmpty(sError) Then
					'
					Me.tipError.IsBalloon = False
					Me.tipError.ToolTipIcon = ToolTipIcon.Warning
					Me.tipError.ToolTipTitle = BaseApp.GetString("Valore errato")
					Me.tipError.ShowAlways = True
					Me.tipError.SetToolTip(bndCurr.Control, sError)
					Me.errProv.BlinkStyle = ErrorBlinkStyle.NeverBlink
					Me.errProv.SetIconAlignment(bndCurr.Control, ErrorIconAlignment.MiddleLeft)
					Me.errProv.SetError(bndCurr.Control, sError)
				Else
					Me.tipError.SetToolTip(bndCurr.Control, String.Empty)
					Me.errProv.SetError(bndCurr.Control, String.Empty)
				End If
			Else
				'
				'default => gestione tramite standard error manager
				'
				sError = BaseApp.Current.EventMan.ValidateField(True, Me.DataMemberTable, sCampo, enFieldErrorType.NullValue)
			End If
			'
			Return sError
		End Function

		''' <summary>
		''' Loop di gestione della disattivazione dei controlli
		''' </summary>
		''' <param name="ctrlRef"></param>
		''' <remarks></remarks>
		Protected Sub proLoopEnable(ByRef ctrlRef As Control)
			If ctrlRef IsNot Nothing Then
				' A tagged control is handled as a unit, and its children are not visited. A Tag
				' of only spaces counts as no Tag here, unlike in proLoopBind.
				If (ctrlRef.Tag IsNot Nothing AndAlso Not String.IsNullOrEmpty(ctrlRef.Tag.ToString.Trim)) Then
					'gestione disattivazioni
					proEnableControl(ctrlRef)
				ElseIf ctrlRef.Controls IsNot Nothing AndAlso ctrlRef.Controls.Count > 0 Then
					'loop successivo!!!
					For Each ctrl As Control In ctrlRef.Controls
						proLoopEnable(ctrl)
					Next
				End If
			End If
		End Sub
		''' <summary>
		''' enable the relative control
		''' currently supporting TextBox, Control, 
		''' </summary>
		''' <param name="ctrl">control</param>
		''' <remarks>note: using reference of the control</remarks>
		Protected Sub proEnableControl(ByVal ctrl As Control)
			' TextBox is made ReadOnly rather than disabled, so its text stays selectable.
			' ucAutorizzazioni uses its own ReadOnlyTable flag.
			If TypeOf ctrl Is TextBox Then
				CType(ctrl, TextBox).ReadOnly = Not Me.EnableControls
				Return
			End If
			'multiutente
			If TypeOf ctrl Is ucAutorizzazioni Then
				CType(ctrl, ucAutorizzazioni).ReadOnlyTable = Not Me.EnableControls
				Return
			End If

			'standard!
			ctrl.Enabled = Me.EnableControls
		End Sub


		''' <summary>
		''' loop per la gestione del collegamento
		''' </summary>
		''' <param name="ctrlRef">control da verificare in modo ricorsivo</param>
		''' <remarks></remarks>
		Protected Sub proLoopBind(ByRef ctrlRef As Control)
			'Gestione del BUS dei dati
			Dim sTable As String
			' ConsumerDataSource must already hold the DataMemberTable table when this runs. Sync
			' calls it only after Fill.
			If ctrlRef IsNot Nothing Then
				If ctrlRef.Tag IsNot Nothing Then
					sTable = ctrlRef.Tag.ToString
					' A Tag only leads to a binding when it names an existing column of
					' DataMemberTable. Any other Tag is ignored silently. A control that has any
					' Tag, even an empty one, is never descended into, so its children stay
					' unbound.
					If Not String.IsNullOrEmpty(sTable) AndAlso ConsumerDataSource.Tables(Me.DataMemberTable).Columns.IndexOf(sTable) >= 0 Then
						proBindingControl(ctrlRef, sTable, bsOggetto)
					End If
				ElseIf ctrlRef.Controls IsNot Nothing Then
					'loop successivo!!!
					For Each ctrl As Control In ctrlRef.Controls
						proLoopBind(ctrl)
					Next
				End If
			End If
		End Sub
		''' <summary>
		''' Bind generico del contenuto Struttura il controllo
		''' </summary>
		''' <param name="ctrl">controllo con proprietà TEXT</param>
		''' <param name="sCampo">campo di riferimento</param>
		''' <remarks></remarks>
		Protected Overridable Sub proBindingControl(ByVal ctrl As Control, ByVal sCampo As String, ByRef bs As BindingSource)
			'notare proprietà base per le caselle testo
			Dim oBind As Binding = Nothing
			'
			If TypeOf ctrl Is TextBox Then
				' TextBox pushes to the row on every keystroke, and DBNull shows as an empty
				' string. Label is one-way (Never). CheckBox shows DBNull as unchecked. The final
				' fallback binds Text without formatting and pushes only on validation.
				oBind = New Binding("Text", bs, sCampo, True, DataSourceUpdateMode.OnPropertyChanged, String.Empty)
			ElseIf TypeOf ctrl Is Label Then
				oBind = New Binding("Text", bs, sCampo, False, DataSourceUpdateMode.Never, String.Empty, String.Empty)
			ElseIf TypeOf ctrl Is CheckBox Then
				oBind = New Binding("Checked", bs, sCampo, True, DataSourceUpdateMode.OnPropertyChanged, False)
			ElseIf TypeOf ctrl Is ucLocalListComboBox Then
				'
				'multilanguage combobox
				Try
					'NOTE: THIS VALUE IS NOT SAVE BUT DERIVED FROM PARENT CONTROL
					Dim comboBox As ucLocalListComboBox = DirectCast(ctrl, ucLocalListComboBox)
					' Two bindings share one column. This one is read-only and shows DBNull as
					' "IT". The SelectedIndex binding below carries edits back through the combo's
					' own Format and Parse handlers.
					Dim bndLocale As New Binding("SelectedLocaleCI", bs, sCampo, True, DataSourceUpdateMode.Never, "IT")
					'
					' ATTENTION: This value is NOT SAVE!!!
					' it should be managed by way other!!!
					'
					ctrl.DataBindings.Add(bndLocale)
					oBind = New Binding("SelectedIndex", bs, sCampo, True, DataSourceUpdateMode.OnPropertyChanged, String.Empty)
					AddHandler oBind.BindingComplete, AddressOf comboBox.proBindingCompleteLocale
					AddHandler oBind.Format, AddressOf comboBox.proFormatLocale
					AddHandler oBind.Parse, AddressOf comboBox.proParseLocale
				Catch ex As Exception
					'
					' dat not correct!!!
					oBind = Nothing
				End Try
			ElseIf TypeOf ctrl Is ucComboBox Then
				'
				'combobox
				oBind = New Binding("SelectedValue", bs, sCampo, True, DataSourceUpdateMode.OnPropertyChanged, Convert.DBNull)
			ElseIf TypeOf ctrl Is ComboBox Then
				oBind = New Binding("SelectedValue", bs, sCampo, True, DataSourceUpdateMode.OnPropertyChanged, Convert.DBNull)
			ElseIf TypeOf ctrl Is ucGrid Then
				oBind = New Binding("MyValue", bs, sCampo, True, DataSourceUpdateMode.OnPropertyChanged, Nothing)
			ElseIf TypeOf ctrl Is DateTimePicker Then
				oBind = New Binding("Value", bs, sCampo, True, DataSourceUpdateMode.OnPropertyChanged, Nothing)
			ElseIf TypeOf ctrl Is ucBaseDataListView Then
				'code
				Dim uccurr As ucBaseDataListView = DirectCast(ctrl, ucBaseDataListView)
				' This binding is two-way through the list view's primary-key Format and Parse
				' handlers. The selected index is converted to and from the key stored in the
				' column.
				oBind = New Binding("SelectedIndex", bs, sCampo, True, DataSourceUpdateMode.OnPropertyChanged)

				AddHandler oBind.BindingComplete, AddressOf uccurr.OnBindingCompletePrimaryKey

				AddHandler oBind.Format, AddressOf uccurr.OnFormatPrimaryKey
				AddHandler oBind.Parse, AddressOf uccurr.OnParsePrimaryKey
			Else
				oBind = New Binding("Text", bs, sCampo, False, DataSourceUpdateMode.OnValidation, String.Empty, String.Empty)
			End If
			'notare la gestione di gestione eventi                
			proBindControl(ctrl, sCampo, oBind)
		End Sub
		''' <summary>
		''' gestione centralizzata, anche qui si richiama l'evento 
		'''  OnChanged e/o OnVerified
		''' </summary>
		''' <param name="ctrl"></param>
		''' <remarks></remarks>
		Protected Overridable Sub proBindControl(ByVal ctrl As Control, ByVal sCampo As String, ByVal bnd As Binding)
			' Whether Parse and Validated get hooked depends on ctrl.Enabled at the moment of
			' binding. A control that is disabled here never reports user edits and is never
			' validated on leave, even if it is enabled later. Format and BindingComplete are
			' hooked in every case.
			If bnd IsNot Nothing Then
				Dim boENABLED As Boolean = ctrl.Enabled
				'
				'gestione standard degli eventi => formattazione, verifica dei dati
				AddHandler bnd.BindingComplete, AddressOf OnControlBindingComplete
				AddHandler bnd.Format, AddressOf OnControlFormatValue
				If boENABLED Then
					' Handlers added by the control itself in proBindingControl were subscribed
					' earlier and run first. OnControlParseValue therefore records the value after
					' the control's own conversion, for example a list index already turned into a
					' key.
					AddHandler bnd.Parse, AddressOf OnControlParseValue
				End If
				'
				'Cerca e già associato!!!
				If ctrl.DataBindings.Count > 0 Then
					' WinForms refuses a second binding on the same control property, so any
					' earlier binding on bnd.PropertyName is collected and removed first. Its
					' handlers are detached too, so a rebind leaves no duplicate notifications.
					Dim ltrRemove As List(Of Binding) = Nothing
					For Each bndCurr As Binding In ctrl.DataBindings
						If bndCurr.PropertyName = bnd.PropertyName Then
							If ltrRemove Is Nothing Then
								ltrRemove = New List(Of Binding) From {bndCurr}
							Else
								ltrRemove.Add(bndCurr)
							End If
						End If
					Next
					'
					'esiste un binding con stessa proprietà => lo si rimuove e lo si sostituisce
					'alla vecchia gestione
					If ltrRemove IsNot Nothing Then
						' Validated is detached before it is re-added below, so a control that is
						' bound twice still validates only once per exit.
						RemoveHandler ctrl.Validated, AddressOf control_Validated
						For Each bnObsolete As Binding In ltrRemove
							RemoveHandler bnObsolete.BindingComplete, AddressOf OnControlBindingComplete
							RemoveHandler bnObsolete.Format, AddressOf OnControlFormatValue
							RemoveHandler bnObsolete.Parse, AddressOf OnControlParseValue
							'notare che dichiara la comparazione richiamando il Property Descriptor
							ctrl.DataBindings.Remove(bnObsolete)
						Next
					End If
					'
				End If
				ctrl.DataBindings.Add(bnd)
				'aggiunta alla gestione
				If Me.dicDataBnd.ContainsKey(sCampo) Then
					dicDataBnd(sCampo) = bnd
				Else
					dicDataBnd.Add(sCampo, bnd)
				End If
				' The Tag is filled in when empty so that control_Validated can map the control
				' back to its column.
				If ctrl.Tag Is Nothing Then
					ctrl.Tag = sCampo
				ElseIf String.IsNullOrEmpty(ctrl.Tag) Then
					ctrl.Tag = sCampo
				End If
				'gestione nello stesso evento di gestione dei binding!
				If boENABLED Then
					AddHandler ctrl.Validated, AddressOf control_Validated
				End If
			End If
		End Sub
		Protected Overridable Sub proUnBindControl(ByVal ctrl As Control)
			If ctrl IsNot Nothing AndAlso ctrl.DataBindings.Count > 0 Then
				'
				Dim ltrRemove As List(Of Binding) = Nothing
				For Each bndCurr As Binding In ctrl.DataBindings
					If ltrRemove Is Nothing Then
						ltrRemove = New List(Of Binding) From {bndCurr}
					Else
						ltrRemove.Add(bndCurr)
					End If
				Next
				'
				'rimozione di tutti i binding del controllo
				If ltrRemove IsNot Nothing Then
					RemoveHandler ctrl.Validated, AddressOf control_Validated
					For Each bnObsolete As Binding In ltrRemove
						If dicDataBnd.ContainsKey(bnObsolete.BindingMemberInfo.BindingField) Then
							If dicDataBnd(bnObsolete.BindingMemberInfo.BindingField) Is bnObsolete Then
								dicDataBnd.Remove(bnObsolete.BindingMemberInfo.BindingField)
							End If
						End If
						'rimuove gli handler e gestione rimozione

						RemoveHandler bnObsolete.BindingComplete, AddressOf OnControlBindingComplete
						RemoveHandler bnObsolete.Format, AddressOf OnControlFormatValue
						RemoveHandler bnObsolete.Parse, AddressOf OnControlParseValue
						'notare che dichiara la comparazione richiamando il Property Descriptor
						ctrl.DataBindings.Remove(bnObsolete)
					Next
				End If
			End If
		End Sub
		''' <summary>
		''' notifica esterna del valore di un tale controllo
		''' </summary>
		''' <param name="sender"></param>
		''' <param name="e"></param>
		''' <remarks></remarks>
		Private Sub control_Validated(ByVal sender As Object, ByVal e As EventArgs)
			If sender IsNot Nothing AndAlso TypeOf sender Is Control Then
				Dim ctrlesco As Control = CType(sender, Control)
				If ctrlesco.Tag IsNot Nothing Then

					Dim sCampo As String = ctrlesco.Tag.ToString

					'Ad ogni slot di verifica viene
					'richiesta la validazione del campo...
					proValidateField(sCampo)

				End If
			End If
		End Sub

#End Region 'Generale gestione codice form - All'uso sui form


#Region "form - Property - GUID, CI for Documents!!!"
		Public Overridable Property GUID() As Guid
			Get
				Return gGuid
			End Get
			Set(ByVal value As Guid)
				gGuid = value
			End Set
		End Property

		Public Overridable Property GUIDParent() As Guid
			Get
				Return gGuidParent
			End Get
			Set(ByVal value As Guid)
				gGuidParent = value
			End Set
		End Property
		''' <summary>
		''' Once sCI holds a value it is returned as is. Later changes to the row's CI are not
		''' reflected.
		''' </summary>
		Public Overridable Property CI() As String
			Get
				If Not String.IsNullOrEmpty(sCI) Then
					Return sCI
				Else
					Return CI(DataMemberTable)
				End If
			End Get

			'Gestione proprietà CI override => IMPOSTAZIONE
			Protected Set(ByVal value As String)
				Me.sCI = value
			End Set
		End Property
		''' <summary>
		''' Gestione proprietà mappata => COMPATIBILITà MULTIPLA
		''' </summary>
		''' <param name="sTable"></param>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Protected Overridable ReadOnly Property CI(ByVal sTable As String) As String
			Get
				Try
					'gestione di documento:
					'
					Dim row As DataRow = ConsumerDataSource.Tables(sTable).Rows.Find(Me.GUID)
					If row IsNot Nothing AndAlso ConsumerDataSource.Tables(sTable).Columns.Contains("CI") Then
						sCI = row.Item("CI")
					End If
				Catch ex As Exception
					'gestione del runtime error, principalmente su campo CI mancante
					sCI = String.Empty
					BaseApp.Current.GlobalLogger.Append(ex)
				End Try
				Return sCI
			End Get
		End Property

		Public Overridable Property EnableControls() As Boolean
			Get
				Return boEnableControls
			End Get
			Set(ByVal value As Boolean)
				' Setting False always walks the controls again, even if the value was already
				' False, so controls added since then are disabled too. Setting True when already
				' True does nothing.
				If value <> boEnableControls Or Not value Then
					boEnableControls = value
					For Each itm As Control In Me.Controls
						proLoopEnable(itm)
					Next
				End If
			End Set
		End Property

#Region "Gestione Nativa della Stampa"
		''' <summary>
		''' Each step can stop the action: report choice, data preparation by rptManager, then the
		''' preview itself. Any stop returns False, which the command handler turns into e.Cancel.
		''' </summary>
		Public Overridable Overloads Function PrintPreview() As Boolean
			Dim boResult As Boolean = False
			'
			If rptManager IsNot Nothing AndAlso rptManager.CanPrintPreview Then
				'scelta del report DEL FORM CON CUI INTERAGISCE!!!
				'
				Dim rwReport As DataRow = rptManager.ChooseReportExtended(Me)
				If rwReport IsNot Nothing Then
					'pre load
					'anche qui!!!
					If rptManager.OnPreparingDataForReport(rwReport) Then
						rptManager.ReportName = rwReport.Item("NomeClasse").ToString
						rptManager.DataSetSource = ConsumerDataSource
						'Anonimo report
						boResult = rptManager.PrintPreview(Me)
					End If
				End If
			End If
			'
			Return boResult
		End Function
		''' <param name="sNomeClasse">nome classe del report da stampare</param>
		Public Overridable Overloads Function PrintPreview(ByVal sNomeClasse As String) As Boolean
			' With a class name the report is taken directly, with no user choice. An empty name
			' falls back to the parameterless overload.
			Dim boResult As Boolean = False
			'
			If String.IsNullOrEmpty(sNomeClasse) Then
				'classico!!!
				boResult = Me.PrintPreview()
			ElseIf rptManager IsNot Nothing AndAlso rptManager.CanPrintPreview Then
				Dim rwReport As DataRow = rptManager.ChooseReportFromNomeClasse(sNomeClasse)
				If rwReport IsNot Nothing Then
					'pre load
					'anche qui!!!
					If rptManager.OnPreparingDataForReport(rwReport) Then
						rptManager.ReportName = rwReport.Item("NomeClasse").ToString
						rptManager.DataSetSource = ConsumerDataSource
						'Anonimo report
						boResult = rptManager.PrintPreview(Me)
					End If
				End If
			End If
			'
			Return boResult
		End Function
		Public Overridable Overloads Function PrintMe() As Boolean
			Dim boResult As Boolean = False
			'
			If rptManager IsNot Nothing AndAlso rptManager.CanPrint Then
				'
				'scelta del report corrente
				Dim rwReport As DataRow = rptManager.ChooseReportExtended(Me)
				'
				If rwReport IsNot Nothing Then
					'pre load
					'anche qui!!!
					If rptManager.OnPreparingDataForReport(rwReport) Then
						rptManager.ReportName = rwReport.Item("NomeClasse").ToString
						rptManager.DataSetSource = ConsumerDataSource
						'Anonimo report
						boResult = rptManager.PrintReport()
					End If
				End If
			End If
			'
			Return boResult

		End Function
		Public Overridable Overloads Function PrintMe(ByVal sNomeClasse As String) As Boolean
			Dim boResult As Boolean = False
			'
			If String.IsNullOrEmpty(sNomeClasse) Then
				'classico!!!
				boResult = Me.PrintMe()
			ElseIf rptManager IsNot Nothing AndAlso rptManager.CanPrint Then
				'
				'scelta del report corrente
				Dim rwReport As DataRow = rptManager.ChooseReportFromNomeClasse(sNomeClasse)
				If rwReport IsNot Nothing Then
					'pre load
					'anche qui!!!
					If rptManager.OnPreparingDataForReport(rwReport) Then
						rptManager.ReportName = rwReport.Item("NomeClasse").ToString
						rptManager.DataSetSource = ConsumerDataSource
						'Anonimo report
						boResult = rptManager.PrintReport()
					End If
				End If
			End If
			'
			Return boResult

		End Function
		''' <summary>
		''' Export is gated by CanPrint, like printing.
		''' </summary>
		Public Overridable Overloads Function ExportMe() As Boolean
			Dim boResult As Boolean = False
			'
			If rptManager IsNot Nothing AndAlso rptManager.CanPrint Then
				'scelta del report corrente
				Dim rwReport As DataRow = rptManager.ChooseReportExtended(Me)
				'
				If rwReport IsNot Nothing Then
					'pre load
					'anche qui!!!
					If rptManager.OnPreparingDataForReport(rwReport) Then
						rptManager.ReportName = rwReport.Item("NomeClasse").ToString
						rptManager.DataSetSource = ConsumerDataSource
						boResult = rptManager.ExportReport(Me)
					End If
				End If
			End If
			'
			Return boResult

		End Function
		Public Overridable Overloads Function ExportMe(ByVal sNomeClasse As String) As Boolean
			Dim boResult As Boolean = False
			'
			If String.IsNullOrEmpty(sNomeClasse) Then
				'gestione standard!!!
				boResult = Me.ExportMe()
			ElseIf rptManager IsNot Nothing AndAlso rptManager.CanPrint Then
				'scelta del report corrente
				Dim rwReport As DataRow = rptManager.ChooseReportFromNomeClasse(sNomeClasse)
				'
				If rwReport IsNot Nothing Then
					'pre load
					'anche qui!!!
					If rptManager.OnPreparingDataForReport(rwReport) Then
						rptManager.ReportName = rwReport.Item("NomeClasse").ToString
						rptManager.DataSetSource = ConsumerDataSource
						boResult = rptManager.ExportReport(Me)
					End If
				End If
			End If
			'
			Return boResult

		End Function
		''' <summary>
		''' With no mail client, event 208 is shown and True is returned, so the command is not also
		''' reported as failed.
		''' </summary>
		Public Overridable Overloads Function ShareMe() As Boolean
			Dim boResult As Boolean = False
			Dim objMAPI As New clMAPI
			'
			If String.IsNullOrEmpty(objMAPI.ClientName) Then
				'
				'
				BaseApp.Current.EventMan.Generate(208)
				BaseApp.Current.EventMan.Display()
				Return True
			End If
			'
			If rptManager IsNot Nothing AndAlso rptManager.CanPrint Then
				Dim rwReport As DataRow = rptManager.ChooseReportExtended(Me)
				'
				If rwReport IsNot Nothing Then
					If rptManager.OnPreparingDataForReport(rwReport) Then
						'METODO 1A - AUTOGENERAZIONE DEL FILE:
						Dim pdfAttachment As String = App.TempFiles.AddFile("PDF")

						rptManager.ReportName = rwReport.Item("NomeClasse").ToString
						rptManager.DataSetSource = ConsumerDataSource

						App.frmLoadingWaitWin.ShowWaitWin()

						' The report is written to a temporary PDF. The wait window is closed
						' before the mail dialog opens.
						boResult = rptManager.ExportReport(pdfAttachment, Reports.Enums.ExportFormatType.pdf)
						App.frmLoadingWaitWin.CloseForm()

						If boResult Then
							Try
								Dim Subject As String = Me.TabText
								Dim Content As String = BaseApp.GetStringFormat("Inviato da {0}", BaseApp.Current.WindowsTitle)
								'
								objMAPI.AddAttachment(pdfAttachment)
								objMAPI.SendMailPopup(Subject, Content)
							Catch ex As Exception
								' A mail failure is logged and the method returns False, even
								' though the PDF was exported.
								boResult = False
								BaseApp.Current.GlobalLogger.Append(ex)
							End Try
						End If
					End If
				End If
			End If
			'
			Return boResult
		End Function
		''' <summary>
		''' An empty class name falls back to the parameterless overload, including its mail-client
		''' check.
		''' </summary>
		Public Overridable Overloads Function ShareMe(ByVal sNomeClasse As String) As Boolean
			Dim boResult As Boolean = False
			'
			If String.IsNullOrEmpty(sNomeClasse) Then
				'gestione classica
				boResult = Me.ShareMe()
			Else
				'si verifica che sia gestita la stampa
				'
				Dim objMAPI As New clMAPI
				'
				If String.IsNullOrEmpty(objMAPI.ClientName) Then
					'
					'
					BaseApp.Current.EventMan.Generate(208)
					BaseApp.Current.EventMan.Display()
					Return True
				End If
				'
				If rptManager IsNot Nothing AndAlso rptManager.CanPrint Then
					Dim rwReport As DataRow = rptManager.ChooseReportFromNomeClasse(sNomeClasse)
					'
					If rwReport IsNot Nothing Then
						If rptManager.OnPreparingDataForReport(rwReport) Then
							'METODO 1A - AUTOGENERAZIONE DEL FILE:
							Dim pdfAttachment As String = App.TempFiles.AddFile("PDF")

							rptManager.ReportName = rwReport.Item("NomeClasse").ToString
							rptManager.DataSetSource = ConsumerDataSource

							App.frmLoadingWaitWin.ShowWaitWin()

							boResult = rptManager.ExportReport(pdfAttachment, Reports.Enums.ExportFormatType.pdf)
							App.frmLoadingWaitWin.CloseForm()

							If boResult Then
								Try
									Dim Subject As String = Me.TabText
									Dim Content As String = BaseApp.GetStringFormat("Inviato da {0}", BaseApp.Current.WindowsTitle)
									'
									objMAPI.AddAttachment(pdfAttachment)
									objMAPI.SendMailPopup(Subject, Content)
								Catch ex As Exception
									boResult = False
									BaseApp.Current.GlobalLogger.Append(ex)
								End Try
							End If
						End If
					End If
				End If
			End If
			'
			Return boResult
		End Function

#End Region 'Gestione Nativa della Stampa

		''' <summary>
		''' gestione standard!!!
		''' </summary>
		''' <param name="tableSource">tabella contenente gli elementi da gestire</param>
		''' <param name="sLocaleOUT">locale 2 char da usare come valore localizzato</param>
		''' <returns>false se errore generici di validazione OPPURE l'utente in fase di interazione preme un tasto di uscita differente dall'OK</returns>
		''' <remarks>notare che i dati contenuti nella tabella devono essere contenuti nella 
		''' table mantenendo un numero regolare di righe per ogni singolo locale, 
		''' i locale devono essere ordinati e "coincidere" per codice nelle diverse sezioni
		''' riservate (sLocaleIN è il locale originale e DEVE ESSERE PRESENTE!!!
		''' </remarks>
		Public Overridable Overloads Function TranslateMe(ByVal tableSource As DataTable, ByVal sLocaleOUT As String) As Boolean
			' The source locale is fixed to "EN".
			Return Me.TranslateMe(tableSource, "EN", sLocaleOUT)
		End Function
		''' <param name="tableSource">tabella contenente gli elementi da gestire</param>
		''' <param name="sLocaleIN">locale 2 char del termine da tradurre</param>
		''' <param name="sLocaleOUT">locale 2 char da usare come valore localizzato</param>
		''' <returns>false se errore generici di validazione OPPURE l'utente in fase di interazione preme un tasto di uscita differente dall'OK</returns>
		''' <remarks>notare che i dati contenuti nella tabella devono essere contenuti nella 
		''' table mantenendo un numero regolare di righe per ogni singolo locale, 
		''' i locale devono essere ordinati e "coincidere" per codice nelle diverse sezioni
		''' riservate (sLocaleIN è il locale originale e DEVE ESSERE PRESENTE!!!
		''' </remarks>
		Public Overridable Overloads Function TranslateMe(ByVal tableSource As DataTable, ByVal sLocaleIN As String, ByVal sLocaleOUT As String) As Boolean
			'Gestione delle traduzioni nelle diverse lingue
			'
			Dim boResult As Boolean = False
			'
			'si determinano i tag contenuti
			'si predispone la traduzione degli elementi aggiungendo elementi 
			'gestione permanente errori
			Try
				'STEP 1 => si verifica la presenza del locale appropriato in ingresso
				'
				If tableSource Is Nothing Then
					' The table needs at least three columns, read by name as Name, Value and
					' Locale, and at least one row. Otherwise the exception is logged and False is
					' returned.
					Throw New ArgumentNullException("tableSource")
				ElseIf tableSource.Columns.Count < 3 OrElse tableSource.Rows.Count = 0 Then
					Throw New ArgumentException("Wrong format for source table", "tableSource")
				End If
				If String.IsNullOrEmpty(sLocaleIN) Then sLocaleIN = "EN"
				'
				Dim rows() As DataRow = tableSource.Select(String.Format(" Locale = '{0}' ", sLocaleIN.ToUpperInvariant))
				' When no row has the source locale, the method returns False without showing a
				' dialog.
				If rows IsNot Nothing AndAlso rows.Count > 0 Then
					'
					' se esiste tabella a traduzione => verifica errore di movimento!!!
					Dim rowsTestOUT() As DataRow = tableSource.Select(String.Format(" Locale = '{0}' ", sLocaleOUT.ToUpperInvariant))
					' Only row counts are compared, not names. For example, with 5 EN rows and 5
					' DE rows the method returns True without a dialog. With 5 EN and 3 DE rows
					' the dialog opens, 5 DE rows are added and the existing 3 are kept, leaving 8
					' DE rows.
					boResult = rowsTestOUT IsNot Nothing AndAlso rowsTestOUT.Length = rows.Length
					If Not boResult Then
						'creazione della translator...
						Dim objTranslate As New clTranslatorAzure
						'
						'installazione hard-wired del termine base che DEVE essere gestito dal DB
						For Each row As DataRow In rows
							Dim sName As String = If(row.IsNull("Name"), String.Empty, row.Item("Name").ToString.Trim)
							Dim sValue As String = If(row.IsNull("Value"), String.Empty, row.Item("Value").ToString.Trim)
							' Rows with an empty Name or Value are skipped, both when collecting
							' words and when adding translated rows.
							If Not String.IsNullOrEmpty(sValue) AndAlso Not String.IsNullOrEmpty(sName) Then
								objTranslate.SetWord(sValue)
							End If
						Next
						'
						'gestione della traduzione -> question dialog
						Dim frmTranslation As New UI.Localisation.frmTranslator(objTranslate)
						'imposterò solo la lingua di partenza - non variabile
						frmTranslation.LocaleIN = sLocaleIN
						frmTranslation.LocaleINEnabled = False
						' The target list never offers IT or the source locale.
						frmTranslation.LocaleOUTFilter = String.Format(" CI <> 'IT' AND CI <> '{0}' ", sLocaleIN)
						If Not String.IsNullOrEmpty(sLocaleOUT) Then
							frmTranslation.LocaleOUT = sLocaleOUT
							frmTranslation.LocaleOUTEnabled = False
						End If
						' Any result other than OK returns False and leaves the table untouched.
						If frmTranslation.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
							If String.IsNullOrEmpty(sLocaleOUT) Then sLocaleOUT = frmTranslation.LocaleOUT
							'scorrimento delle righe e gestione dell'inserimento  nella tabella sopra gestita...
							'
							For Each row As DataRow In rows
								'STEP 1. NON si effettua la validazione iniziale, essendo target perfetto
								'
								'STEP 2 => si verifica la validità dell'oggetto, NON devono esservi differenze...
								Dim sName As String = If(row.IsNull("Name"), String.Empty, row.Item("Name").ToString.Trim)
								Dim sValue As String = If(row.IsNull("Value"), String.Empty, row.Item("Value").ToString.Trim)
								'
								If Not String.IsNullOrEmpty(sValue) AndAlso Not String.IsNullOrEmpty(sName) Then
									'traduzione del termine!!!
									Dim sTranslated As String = objTranslate.GetWord(sValue)
									'notare la clonazione...
									Dim rwNew As DataRow = tableSource.NewRow
									rwNew.Item("Name") = sName
									rwNew.Item("Value") = sTranslated
									rwNew.Item("Locale") = sLocaleOUT
									tableSource.Rows.Add(rwNew)
								End If
							Next
							'else false... annullato...
							boResult = True
						End If
					End If
				End If
			Catch ex As Exception
				boResult = False
				'ANNOTAZIONE ERRORE
				BaseApp.Current.GlobalLogger.Append(ex)
			End Try
			Return boResult
		End Function

#End Region 'form - Property

		''' <summary>
		''' The tree is synced only while the form is docked.
		''' </summary>
		Private Sub frmDoc_Activated(sender As Object, e As EventArgs) Handles Me.Activated
			'LOOP FORM LOAD NUOVA CHIAMATA A CHIAMANTE RICHIESTA SELEZIONE
			'DEVE ESSERE richiamato SOLO DAL form ACTIVATED oppure 
			'il DockState della duplicazione lo ribalta nella posizione originaria ALL' F-O-R-M ATTIVATI!!!
			'
			' La duplicazione riguarda ora solo il caso in cui il documento e/o
			' la macchina risulti essere attiva
			'
			If Me.DockState <> DockState.Float Then proEnsureVisibleInTree()

		End Sub

		''' <summary>
		''' The menu, toolbar and status bar show only while floating. When docked, all three are
		''' hidden.
		''' </summary>
		Private Sub frmDoc_DockStateChanged(sender As Object, e As EventArgs) Handles Me.DockStateChanged
			'gestione degli stati del dock del form
			If Me.DockState = DockState.Float Then
				'mostro gli elementi!!!
				Me.barMenu.Visible = True
				Me.barMenu.RenderMode = ToolStripRenderMode.ManagerRenderMode
				Me.barMain.Visible = True
				Me.barStatus.Visible = True
			Else
				Me.barMenu.Visible = False
				Me.barMain.Visible = False
				Me.barStatus.Visible = False
			End If
		End Sub

		Private Sub frmDoc_Load(sender As Object, e As EventArgs) Handles Me.Load
			Dim boSyncResult As Boolean = False
			Try
				'NEW!!! Gestione della chiamata dell'help
				hlpProv.HelpNamespace = BaseApp.HelpFile
				'LOOP FORM LOAD NUOVA CHIAMATA A CHIAMANTE RICHIESTA SELEZIONE
				'
				If Not String.IsNullOrEmpty(Me.DataMemberTable) Then
					'
					Using wc As New clWaitCursor
						If proInit() Then
							boSyncResult = Sync()
						End If
					End Using
				End If
			Catch ex As Exception
				isSync = False
				BaseApp.Current.EventMan.Generate(211, ex)
				BaseApp.Current.EventMan.Display()
			Finally
				' Any failure or cancelled init leaves editing disabled. proDisableButtons runs
				' last, so the Save state follows the EnableControls value set here.
				If Not boSyncResult Then
					EnableControls = False
				End If
				proDisableButtons()
			End Try

		End Sub

		Private Sub frmDoc_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
			If Me.isModi Then
				If proERRUnsaved() Then
					Dim enResult As enMsgBoxResult = BaseApp.Current.EventMan.Display()
					Select Case enResult
						Case enMsgBoxResult.Yes
							'quesrto caso è POSSIBILE DI UN ERRORE ASINCRONO (catturato da btn Updt, eseguito successivamente!!!!)
							Dim boUpd As Boolean = False
							Using wc As New clWaitCursor()
								boUpd = Me.UpdateItem()
							End Using
							' A failed save keeps the form open and shows the queued error. A
							' dialog result other than Yes, No or Cancel leaves e.Cancel
							' unchanged.
							If boUpd Then
								e.Cancel = False
							Else
								'Non eseguibile per problemi nella validazione  o salvataggio 
								'del dato !!! NON USCIRE!!!
								BaseApp.Current.EventMan.Display()
								e.Cancel = True
							End If
						Case enMsgBoxResult.No
							'UN CASO CONCAMENTE SINCRONO....
							e.Cancel = False
						Case enMsgBoxResult.Cancel
							e.Cancel = True
					End Select
				Else
					'la tavola risulta modiificata ma non validata, l'uscita causa
					'logicamente il loose dei dati modificati!
					e.Cancel = False
				End If

			End If
		End Sub

		''' <summary>
		''' sender is the DataTable, and e carries the changed row.
		''' </summary>
		Private Sub ds_table_Row_Changed(ByVal sender As Object, ByVal e As System.Data.DataRowChangeEventArgs)
			If IsModiChangedDelegate IsNot Nothing Then
				IsModiChangedDelegate.Invoke(sender, e)
			End If
		End Sub
		Private Sub ds_table_Row_Deleted(ByVal sender As Object, ByVal e As System.Data.DataRowChangeEventArgs)
			If IsModiChangedDelegate IsNot Nothing Then
				IsModiChangedDelegate.Invoke(sender, e)
			End If
		End Sub

	End Class

End Namespace
