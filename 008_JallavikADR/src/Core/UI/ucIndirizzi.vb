' A user control that shows the addresses linked to a parent entity as tabs on a tool strip, one
' tab per relation, with a panel showing the selected address. Assigning Relations calls
' SetFilter, which rebuilds the tabs in Ordine order, selects the first one and sets
' CurrentRelation and Current. Later tab clicks go through barIndirizzi_SelectedTabChanged.
' Current accepts only an address found in the list bound to Source, and that list is filled when
' Context is set, so Context must be set first. Commands built from BarLayout by
' InitializeCommands reach the host through the ExecuteUICommand and DropDownOpeningUICommand
' events, which are stored in the control's Events list.
#Region " Imports "

Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.Document
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.Data
Imports Jallavik.Framework.UI.Interfaces
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Tabs
Imports Jallavik.Framework.Data.Entities
Imports System.Data.Entity
Imports System.Text

#End Region
Namespace Core.UI
''' <summary>
''' TEntityParent is the type of the entity that owns the relations, so every relation here is an
''' IRelEntitaIndirizzo of that type.
''' </summary>
Public Class ucIndirizzi(Of TEntityParent As EntityBase)
	Inherits UserControl

	Implements ISupportContextMenuClickAndOpening
	Implements IVerySimpleBinderSource
	Implements IDataCRUDProperties(Of Indirizzo, adrman)

#Region " Context Menu events "
	''' <summary>
	''' Forward events della toolbar command (legge command -> operation -> execute 
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="sName"></param>
	Protected Function OnExecuteUICommand(sender As Object, sName As String, objValue As Object) As Boolean Implements ISupportContextMenuClickAndOpening.OnExecuteUICommand
		' Returns False when no handler is attached. Otherwise it returns True unless a handler
		' set Cancel, so a single cancelling handler makes the command report failure.
		OnExecuteUICommand = False
		If Me.Events("ExecuteUICommand") IsNot Nothing Then
			Dim eCanc As New ExecuteUICommandCancelEventArgs(sName, objValue)
			RaiseEvent ExecuteUICommand(sender, eCanc)
			OnExecuteUICommand = Not eCanc.Cancel
		End If
	End Function

	Public Custom Event ExecuteUICommand As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) Implements ISupportContextMenuClickAndOpening.ExecuteUICommand
		AddHandler(ByVal value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
			' The delegate is kept under the "ExecuteUICommand" key of Events. The first handler
			' is stored directly, and later ones are combined with the stored delegate and written
			' back under the same key.
			Dim hCurrent As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = DirectCast(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
			If hCurrent Is Nothing Then
				Me.Events.AddHandler("ExecuteUICommand", value)
			Else
				Me.Events("ExecuteUICommand") = [Delegate].Combine(hCurrent, value)
			End If
		End AddHandler
		RemoveHandler(ByVal value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
			Dim hCurrent As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = DirectCast(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
			If hCurrent Is Nothing Then
				Me.Events.RemoveHandler("ExecuteUICommand", value)
			Else
				Me.Events("ExecuteUICommand") = [Delegate].Remove(hCurrent, value)
			End If
		End RemoveHandler
		RaiseEvent(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs)
			Dim hCurrent As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = DirectCast(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
			If hCurrent IsNot Nothing Then
				' Every handler receives the same args object, so a later handler can overwrite a
				' Cancel set by an earlier one.
				hCurrent.Invoke(sender, e)
			End If
		End RaiseEvent
	End Event

	''' <summary>
	''' Pre-open del context menu (popup).
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="sName"></param>
	''' <returns></returns>
	Protected Function OnDropDownOpeningUICommand(sender As Object, sName As String, objValue As Object) As Boolean
		OnDropDownOpeningUICommand = False
		If Me.Events("DropDownOpeningUICommand") IsNot Nothing Then
			Dim eCanc As New ExecuteUICommandCancelEventArgs(sName, objValue)
			RaiseEvent DropDownOpeningUICommand(sender, eCanc)
			OnDropDownOpeningUICommand = Not eCanc.Cancel
		End If
	End Function
	''' <summary>
	''' Interface callers reach the protected OnDropDownOpeningUICommand through this private
	''' forwarder.
	''' </summary>
	Private Function OnDropDownOpeningUICommand1(sender As Object, sName As String, objValue As Object) As Boolean Implements ISupportContextMenuClickAndOpening.OnDropDownOpeningUICommand
		Return OnDropDownOpeningUICommand(sender, sName, objValue)
	End Function

	Public Custom Event DropDownOpeningUICommand As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) Implements ISupportContextMenuClickAndOpening.DropDownOpeningUICommand
		AddHandler(ByVal value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
			Dim hCurrent As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = DirectCast(Me.Events("DropDownOpeningUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
			If hCurrent Is Nothing Then
				Me.Events.AddHandler("DropDownOpeningUICommand", value)
			Else
				Me.Events("DropDownOpeningUICommand") = [Delegate].Combine(hCurrent, value)
			End If
		End AddHandler
		RemoveHandler(ByVal value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
			Dim hCurrent As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = DirectCast(Me.Events("DropDownOpeningUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
			If hCurrent Is Nothing Then
				Me.Events.RemoveHandler("DropDownOpeningUICommand", value)
			Else
				Me.Events("DropDownOpeningUICommand") = [Delegate].Remove(hCurrent, value)
			End If
		End RemoveHandler
		RaiseEvent(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs)
			Dim hCurrent As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = DirectCast(Me.Events("DropDownOpeningUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
			If hCurrent IsNot Nothing Then
				hCurrent.Invoke(sender, e)
			End If
		End RaiseEvent
	End Event

#End Region

#Region " Context Menu Properties "

	''' <summary>
	''' Layout key passed to clContextMenuManager.CreateItems. It must be set before
	''' InitializeCommands, or no commands are created.
	''' </summary>
	Public Overridable Property BarLayout As String
		Get
			Return sBarLayout
		End Get
		Set(value As String)
			sBarLayout = value
		End Set
	End Property
	Private sBarLayout As String

	''' <summary>
	''' Crea i menu da db e li associa alla relativa toolbar
	''' </summary>
	Public Sub InitializeCommands()
		If Not String.IsNullOrEmpty(Me.BarLayout) Then
			Try
				Dim cs As ToolStripItem() = If(String.IsNullOrEmpty(Me.BarLayout), Nothing, clContextMenuManager.CreateItems(Me.BarLayout, Nothing, Me))
				If (cs IsNot Nothing) AndAlso (cs.Length > 0) Then
					For Each c As ToolStripItem In cs
						' Command items are right-aligned and never overflow, so they stay visible
						' at the far end of the bar, apart from the address tabs.
						c.Alignment = ToolStripItemAlignment.Right
						c.Overflow = ToolStripItemOverflow.Never
					Next
					' Each call appends a newly created set of items, so calling
					' InitializeCommands twice puts every command on the bar twice.
					Me.barIndirizzi.Items.AddRange(cs)
				End If
			Catch ex As Exception
				' A failure while building the items is logged and not rethrown, and the bar keeps
				' the items it already had.
				Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
			End Try
		End If
	End Sub

#End Region

#Region " Binding "

	Private bsSource As BindingSource = Nothing
	Public Overridable ReadOnly Property Source() As BindingSource Implements IVerySimpleBinderSource.Source
		Get
			' The BindingSource is created on first access, and the same instance is returned from
			' then on.
			If bsSource Is Nothing Then
				bsSource = New BindingSource
			End If
			Return bsSource
		End Get
	End Property

	' The binder of the addresses' fields (the member its interface asks for).
	Public Overridable Property Binder As Framework.UI.Data.clVerySimpleBinder Implements IVerySimpleBinderSource.Binder

	''' <summary>
	''' Collezione all'interno della quale cercare gli indirizzi
	''' </summary>
	<System.ComponentModel.Browsable(False), _
	System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
	System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
	Public Property Relations() As List(Of IRelEntitaIndirizzo(Of TEntityParent))
		Get
			Return lisRelations
		End Get
		Set(ByVal value As List(Of IRelEntitaIndirizzo(Of TEntityParent)))
			' Assigning Nothing still runs SetFilter, which hides every tab and clears Current.
			' Assigning the same list instance does nothing, so after editing that list in place
			' SetFilter must be called directly.
			If value Is Nothing Then
				lisRelations = Nothing
				SetFilter()
			ElseIf lisRelations Is value Then
				' nothing to do here...
			Else
				lisRelations = value
				SetFilter()
			End If
		End Set
	End Property
	Private lisRelations As List(Of IRelEntitaIndirizzo(Of TEntityParent)) = Nothing

	''' <summary>
	''' Default BaseApp.ConnectionKey
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Overridable Property ConnectionKey() As String Implements IDataCRUDProperties(Of Indirizzo, adrman).ConnectionKey
		Get
			Return sConnectionKey
		End Get
		Protected Set(ByVal value As String)
			sConnectionKey = value
		End Set
	End Property
	''' <summary>
	''' Taken from the application's ConnectionKey when the control is constructed. Only subclasses
	''' can change it.
	''' </summary>
	Private sConnectionKey As String = BaseApp.Current.ConnectionKey

#End Region

#Region " IDataCRUDProperties "

	''' <summary>
	''' Corrisponde all'indirizzo attualmente selezionato nella UI
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property Context() As adrman Implements IDataCRUDProperties(Of Indirizzo, adrman).Context
		Get
			Return cContext
		End Get
		Set(ByVal value As adrman)
			' Assigning the same context again does not rebind Source.
			If cContext Is value Then
				' niente da fare...
			Else
				cContext = value
				' Source is bound to the entities already loaded in the context's local Indirizzo
				' set. Addresses that were never loaded are not in Source.List, so Current will
				' reject them.
				Source.DataSource = If(cContext Is Nothing, Nothing, cContext.Indirizzo.Local.ToBindingList())
			End If
		End Set
	End Property
	Private cContext As adrman = Nothing

	Public Property Current() As Indirizzo Implements IDataCRUDProperties(Of Indirizzo, adrman).Current
		Get
			Return cCurrent
		End Get
		Protected Set(ByVal value As Indirizzo)
			If value Is Nothing Then
				cCurrent = Nothing
				Me.panIndirizzo.Visible = False
			ElseIf cCurrent Is value Then
				' niente da cambiare
			Else
				' The address is looked up by reference in Source.List. Source.Position is set to
				' the index reached, so when the address is absent, i ends equal to the list
				' count.
				Dim bFound As Boolean = False
				cCurrent = value
				If (Source.DataSource IsNot Nothing) Then
					Dim i As Integer = 0
					For Each o As Object In Source.List
						If o Is cCurrent Then
							bFound = True
							Exit For
						Else
							i += 1
						End If
					Next
					' Example: if Source.List holds A, B and C and value is B, the loop stops at i
					' = 1, Position becomes 1 and the panel is shown.
					Source.Position = i
				End If
				If bFound Then
					cCurrent = value
					Me.panIndirizzo.Visible = True
				Else
					' An address that is not in the bound list, or any address while Source has no
					' DataSource, leaves Current as Nothing and hides the panel.
					cCurrent = Nothing
					Me.panIndirizzo.Visible = False
				End If
			End If
		End Set
	End Property

	Private cCurrent As Indirizzo = Nothing

#End Region

#Region " Relazione con Indirizzo: tabs "

	''' <summary>
	''' CurrentRelation corrisponde al rel_entita_inidrizzo della TAB attualmente selezionata
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	<System.ComponentModel.Browsable(False), _
	System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
	System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
	Public Property CurrentRelation() As IRelEntitaIndirizzo(Of TEntityParent)
		Get
			Return cCurrentRelation
		End Get
		Protected Set(ByVal value As IRelEntitaIndirizzo(Of TEntityParent))
			cCurrentRelation = value
		End Set
	End Property
	Private cCurrentRelation As IRelEntitaIndirizzo(Of TEntityParent) = Nothing

	''' <summary>
	''' Applica il filtro all'interno della UI, ad ogni tab corrisponde un indirizzo
	''' </summary>
	''' <remarks></remarks>
	Public Sub SetFilter()


		Dim sbFilter As StringBuilder = Nothing
		Dim INDQuery As Indirizzo = Nothing
		Dim tbFirst As TabStripButton = Nothing

		Try
			' The handler is detached so that the tab changes made below do not set
			' CurrentRelation and Current midway. The Finally block attaches it again, which also
			' hooks it on the first call.
			RemoveHandler Me.barIndirizzi.SelectedTabChanged, AddressOf barIndirizzi_SelectedTabChanged
			Me.barIndirizzi.SuspendLayout()

			' azzero i contenuti tramite enable/visible
			For Each item As ToolStripItem In Me.barIndirizzi.Items
				If TypeOf item Is TabStripButton Then
					item.Visible = False
				End If
			Next

			If (Relations IsNot Nothing) AndAlso (Relations.Count > 0) Then
				' per ogni rel_entita_indirizzo trovato imposto una tab nella UI
				For Each rel As IRelEntitaIndirizzo(Of TEntityParent) In Relations.OrderBy(Function(r) r.Ordine)
					Dim itemName As String = rel.GUIDP_Indirizzo.ToString

					Dim tb As TabStripButton = Nothing
					Dim bNew As Boolean = False
					' The tab's name is the relation's GUIDP_Indirizzo as text, so each address
					' keeps one tab across calls.
					If barIndirizzi.Items.ContainsKey(itemName) Then
						tb = DirectCast(barIndirizzi.Items(itemName), TabStripButton)
					Else
						tb = New TabStripButton With {.Name = itemName}
						bNew = True
					End If

					tb.Text = rel.DS
					tb.Tag = rel
					tb.Visible = True

					If bNew Then
						' Ordine is used as an index into all bar items, including command items
						' and hidden tabs. Example: with 3 items, Ordine 5 appends the tab at the
						' end, while Ordine 1 inserts it at position 1.
						If (rel.Ordine >= barIndirizzi.Items.Count) Then
							barIndirizzi.Items.Add(tb)
						Else
							barIndirizzi.Items.Insert(rel.Ordine, tb)
						End If
					End If

					' sbFilter being Nothing marks the first relation in the loop. Only that
					' relation sets INDQuery, CurrentRelation and tbFirst.
					If sbFilter Is Nothing Then
						sbFilter = New StringBuilder(1024)
						sbFilter.AppendFormat(" GUID = '{0}' ", itemName)
						INDQuery = rel.Indirizzo
						Me.CurrentRelation = rel
						tbFirst = tb
					Else
						sbFilter.AppendFormat(" OR GUID = '{0}' ", itemName)
					End If

				Next
			Else
				' non ci sono elementi da mostrare, l'element dell'Indirizzo sarà mostrato anche se a prima vista
				' questo approccio logico andrebbe contro il meccanismo di "nuovo indirizzo automatico" che 
				' dovrebbe scattare nel caso non si trovino indirizzi collegati, in questo modo
				' l'Indirizzo verra' ritrovato invece che creato un doppione.
				sbFilter = New StringBuilder("GUID IS NULL")
				' With no relations, Current is set to Nothing in the Finally block, which hides
				' the address panel.
				INDQuery = Nothing
				Me.CurrentRelation = Nothing
			End If

			' filter data
			If (tbFirst IsNot Nothing) Then
				' The tab is selected while the handler is detached, so Current is assigned in the
				' Finally block instead.
				Me.barIndirizzi.SelectedTab = tbFirst

			Else
				Me.barIndirizzi.SelectedTab = Nothing
			End If

		Catch ex As Exception
			' errori in fase di bind per cancellazioni o aggiornamenti in grid
			sbFilter = Nothing
		Finally
			' The setter shows the panel only if this address is in Source's list, which depends
			' on Context having been set.
			Me.Current = INDQuery
			Me.barIndirizzi.ResumeLayout(False)
			Me.barIndirizzi.PerformLayout()
			AddHandler Me.barIndirizzi.SelectedTabChanged, AddressOf Me.barIndirizzi_SelectedTabChanged
		End Try

	End Sub

	Private Sub barIndirizzi_SelectedTabChanged(ByVal sender As Object, ByVal e As SelectedTabChangedEventArgs)
		' A selected tab whose Tag is not a relation of this parent type clears both
		' CurrentRelation and Current.
		If (e.SelectedTab IsNot Nothing) AndAlso TypeOf (e.SelectedTab.Tag) Is IRelEntitaIndirizzo(Of TEntityParent) Then
			Dim rel As IRelEntitaIndirizzo(Of TEntityParent) = DirectCast(e.SelectedTab.Tag, IRelEntitaIndirizzo(Of TEntityParent))
			Me.CurrentRelation = rel
			Me.Current = rel.Indirizzo
		Else
			Me.CurrentRelation = Nothing
			Me.Current = Nothing
		End If
	End Sub

	Private Sub ucIndirizzi_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
		Try
			' Tabs stay enabled when the control is disabled, so the user can still switch between
			' addresses. Only the command items follow Enabled.
			For Each item As ToolStripItem In Me.barIndirizzi.Items
				If TypeOf item Is TabStripButton Then
					' le tab restano attive, hi-light delle tab selezionate
				Else
					item.Enabled = Me.Enabled
				End If
			Next
		Catch ex As Exception
		End Try
	End Sub

#End Region

	Public Sub New()

		' This call is required by the Windows Form Designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		If (Not Framework.App.BaseApp.DesignMode) Then
			' The image size comes from the theme only at run time, so in the designer the bar
			' keeps its designer value.
			Me.barIndirizzi.ImageScalingSize = clContextMenuManager.DefaultImageScalingSize(BaseApp.Current.ThemeMan.PreferredImageSize(EasyRender.ApplicationUIElement.ToolStripElement))
		End If

	End Sub
End Class
End Namespace
