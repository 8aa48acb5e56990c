' A list-view grid of Azienda entities whose check boxes show and edit a relation between each
' Azienda and a parent entity of type TEntityParent. Three events drive the check column: the get
' event reports whether a relation exists, and the set and delete events let the host create or
' remove it, or cancel. When the matching handler is missing, the base class check behaviour
' applies instead. Sync loads a query into an adrman context and then assigns Context, which binds
' the grid to the context's local Azienda set. Init loads the icon lists and the saved layout
' once.
Imports System.ComponentModel
Imports System.Data.Entity
Imports Jallavik.Framework
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.UI.Icons
Imports System.ComponentModel.DataAnnotations
Imports Jallavik.ADR.Datasets
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Entities.Main.Interfaces

Namespace Core.UI.Grid

	Public Class ucGrdAziende(Of TEntityParent As EntityBase)
		Inherits ucDataListView(Of Azienda, adrman)


#Region " Private "

		''' <summary>
		''' Becomes True only after LoadLayout succeeds, so Init repeats its work on every call
		''' until the layout loads.
		''' </summary>
		Private boInit As Boolean = False

#End Region

#Region " Custom Code "

		''' <summary>
		''' A row shows Checked exactly when the get handler returns a relation that the context
		''' does not mark Deleted. The base class decides only when no get handler is attached.
		''' </summary>
		Protected Overrides Function OnCheckStateGetter(ByRef objEntity As Azienda) As CheckState

			If (Events("eGetRelationWithEntityParent") IsNot Nothing) Then
				Return If(OnGetRelationWithEntityParent(objEntity) Is Nothing, CheckState.Unchecked, CheckState.Checked)
			Else
				Return MyBase.OnCheckStateGetter(objEntity)
			End If

		End Function

		''' <summary>
		''' Checking goes to the set handler and unchecking to the delete handler, and the state
		''' each returns is what the row shows. If only one of the two handlers is attached, the
		''' other direction falls back to the base class.
		''' </summary>
		Protected Overrides Function OnCheckStatePutter(ByRef objEntity As Azienda, iNewValue As CheckState) As CheckState

			If iNewValue = CheckState.Checked AndAlso Events("eSetRelationWithEntityParent") IsNot Nothing Then
				Return OnSetRelationWithEntityParent(objEntity)
			ElseIf iNewValue = CheckState.Unchecked AndAlso Events("eDelRelationWithEntityParent") IsNot Nothing Then
				Return OnDelRelationWithEntityParent(objEntity)
			Else
				Return MyBase.OnCheckStatePutter(objEntity, iNewValue)
			End If

		End Function

		Protected Overrides Function proGetCheckStateGetterDelegate() As BrightIdeasSoftware.CheckStateGetterDelegate

			' The list view hands over plain row objects, so each one passes through
			' ObjectToEntityBase before reaching the overridable entity-typed getter above.
			Return New BrightIdeasSoftware.CheckStateGetterDelegate(Function(objOriginal As Object) OnCheckStateGetter(ObjectToEntityBase(objOriginal)))

		End Function

		Protected Overrides Function proGetCheckStatePutterDelegate() As BrightIdeasSoftware.CheckStatePutterDelegate

			Return New BrightIdeasSoftware.CheckStatePutterDelegate(Function(objOriginal As Object, iNewValue As CheckState) OnCheckStatePutter(ObjectToEntityBase(objOriginal), iNewValue))

		End Function

#End Region

#Region " Get relation "

		''' <summary>
		''' The handler is stored in the control's Events list under a string key, and the check
		''' methods test that same key to learn whether any handler is attached. A handler reports
		''' the relation in e.Value, or sets Cancel to report none.
		''' </summary>
		Public Custom Event eGetRelationWithEntityParent As EventHandler(Of CancelEventArgs(Of IRelAziendaEntita(Of TEntityParent)))
			AddHandler(value As EventHandler(Of CancelEventArgs(Of IRelAziendaEntita(Of TEntityParent))))
				Dim d As EventHandler(Of CancelEventArgs(Of IRelAziendaEntita(Of TEntityParent))) = DirectCast(Events("eGetRelationWithEntityParent"), EventHandler(Of CancelEventArgs(Of IRelAziendaEntita(Of TEntityParent))))
				If d Is Nothing Then
					Events.AddHandler("eGetRelationWithEntityParent", value)
				Else
					Events("eGetRelationWithEntityParent") = [Delegate].Combine(d, value)
				End If
			End AddHandler
			RemoveHandler(value As EventHandler(Of CancelEventArgs(Of IRelAziendaEntita(Of TEntityParent))))
				Dim d As EventHandler(Of CancelEventArgs(Of IRelAziendaEntita(Of TEntityParent))) = DirectCast(Events("eGetRelationWithEntityParent"), EventHandler(Of CancelEventArgs(Of IRelAziendaEntita(Of TEntityParent))))
				If d Is Nothing Then
					Events.RemoveHandler("eGetRelationWithEntityParent", value)
				Else
					Events("eGetRelationWithEntityParent") = [Delegate].Remove(d, value)
				End If
			End RemoveHandler
			RaiseEvent(sender As Object, e As CancelEventArgs(Of IRelAziendaEntita(Of TEntityParent)))
				Dim d As EventHandler(Of CancelEventArgs(Of IRelAziendaEntita(Of TEntityParent))) = DirectCast(Events("eGetRelationWithEntityParent"), EventHandler(Of CancelEventArgs(Of IRelAziendaEntita(Of TEntityParent))))
				If d IsNot Nothing Then
					d.Invoke(sender, e)
				End If
			End RaiseEvent
		End Event

		Protected Function OnGetRelationWithEntityParent(ByRef parent As Azienda) As IRelAziendaEntita(Of TEntityParent)

			'-----------------------------------------------------------------------
			If Events("eGetRelationWithEntityParent") IsNot Nothing Then
				' The args start with no value, so a handler that neither sets Value nor cancels
				' yields Nothing, which reads as no relation.
				Dim tmp As New CancelEventArgs(Of IRelAziendaEntita(Of TEntityParent))
				RaiseEvent eGetRelationWithEntityParent(parent, tmp)
				Dim rel As IRelAziendaEntita(Of TEntityParent) = If(tmp.Cancel, Nothing, tmp.Value)
				' A relation the context tracks as Deleted, such as one removed but not yet saved,
				' counts as absent. Without a context the tracking state is not checked.
				If rel IsNot Nothing AndAlso Context IsNot Nothing AndAlso Context.Entry(rel).State = EntityState.Deleted Then
					rel = Nothing
				End If
				Return rel
			Else
				Return Nothing
			End If

		End Function

#End Region

#Region " Checking DEL "

		Public Custom Event eDelRelationWithEntityParent As EventHandler(Of CancelEventArgs(Of IRelAziendaEntita(Of TEntityParent)))
			AddHandler(value As EventHandler(Of CancelEventArgs(Of IRelAziendaEntita(Of TEntityParent))))
				Dim d As EventHandler(Of CancelEventArgs(Of IRelAziendaEntita(Of TEntityParent))) = DirectCast(Events("eDelRelationWithEntityParent"), EventHandler(Of CancelEventArgs(Of IRelAziendaEntita(Of TEntityParent))))
				If d Is Nothing Then
					Events.AddHandler("eDelRelationWithEntityParent", value)
				Else
					Events("eDelRelationWithEntityParent") = [Delegate].Combine(d, value)
				End If
			End AddHandler
			RemoveHandler(value As EventHandler(Of CancelEventArgs(Of IRelAziendaEntita(Of TEntityParent))))
				Dim d As EventHandler(Of CancelEventArgs(Of IRelAziendaEntita(Of TEntityParent))) = DirectCast(Events("eDelRelationWithEntityParent"), EventHandler(Of CancelEventArgs(Of IRelAziendaEntita(Of TEntityParent))))
				If d Is Nothing Then
					Events.RemoveHandler("eDelRelationWithEntityParent", value)
				Else
					Events("eDelRelationWithEntityParent") = [Delegate].Remove(d, value)
				End If
			End RemoveHandler
			RaiseEvent(sender As Object, e As CancelEventArgs(Of IRelAziendaEntita(Of TEntityParent)))
				Dim d As EventHandler(Of CancelEventArgs(Of IRelAziendaEntita(Of TEntityParent))) = DirectCast(Events("eDelRelationWithEntityParent"), EventHandler(Of CancelEventArgs(Of IRelAziendaEntita(Of TEntityParent))))
				If d IsNot Nothing Then
					d.Invoke(sender, e)
				End If
			End RaiseEvent
		End Event

		''' <summary>
		''' Returns the row's new state. With no existing relation the row is already unchecked and
		''' no event is raised; otherwise the handler receives that relation, and Cancel keeps the
		''' row Checked.
		''' </summary>
		Protected Function OnDelRelationWithEntityParent(ByRef parent As Azienda) As CheckState

			If Events("eDelRelationWithEntityParent") IsNot Nothing Then
				Dim rel As IRelAziendaEntita(Of TEntityParent) = OnGetRelationWithEntityParent(parent)

				If rel Is Nothing Then
					Return CheckState.Unchecked
				Else
					Dim tmp As New CancelEventArgs(Of IRelAziendaEntita(Of TEntityParent))(rel)
					tmp.Cancel = False
					' Here the sender is the Azienda, as in the get event, while the set event
					' passes the grid itself as sender.
					RaiseEvent eDelRelationWithEntityParent(parent, tmp)
					Return If(tmp.Cancel, CheckState.Checked, CheckState.Unchecked)
				End If
			Else
				Return CheckState.Unchecked
			End If

		End Function

#End Region

#Region " Checking SET "

		Public Custom Event eSetRelationWithEntityParent As EventHandler(Of CancelEventArgs(Of Azienda))
			AddHandler(value As EventHandler(Of CancelEventArgs(Of Azienda)))
				Dim d As EventHandler(Of CancelEventArgs(Of Azienda)) = DirectCast(Events("eSetRelationWithEntityParent"), EventHandler(Of CancelEventArgs(Of Azienda)))
				If d Is Nothing Then
					Events.AddHandler("eSetRelationWithEntityParent", value)
				Else
					Events("eSetRelationWithEntityParent") = [Delegate].Combine(d, value)
				End If
			End AddHandler
			RemoveHandler(value As EventHandler(Of CancelEventArgs(Of Azienda)))
				Dim d As EventHandler(Of CancelEventArgs(Of Azienda)) = DirectCast(Events("eSetRelationWithEntityParent"), EventHandler(Of CancelEventArgs(Of Azienda)))
				If d Is Nothing Then
					Events.RemoveHandler("eSetRelationWithEntityParent", value)
				Else
					Events("eSetRelationWithEntityParent") = [Delegate].Remove(d, value)
				End If
			End RemoveHandler
			RaiseEvent(sender As Object, e As CancelEventArgs(Of Azienda))
				Dim d As EventHandler(Of CancelEventArgs(Of Azienda)) = DirectCast(Events("eSetRelationWithEntityParent"), EventHandler(Of CancelEventArgs(Of Azienda)))
				If d IsNot Nothing Then
					d.Invoke(sender, e)
				End If
			End RaiseEvent
		End Event

		''' <summary>
		''' If a relation already exists the row stays Checked and no event is raised. Otherwise the
		''' handler receives the Azienda in e.Value, and setting Cancel leaves the row Unchecked.
		''' </summary>
		Protected Function OnSetRelationWithEntityParent(ByRef parent As Azienda) As CheckState

			If Events("eSetRelationWithEntityParent") IsNot Nothing Then
				If OnGetRelationWithEntityParent(parent) IsNot Nothing Then
					Return CheckState.Checked
				Else
					Dim tmp As New CancelEventArgs(Of Azienda)(parent)
					tmp.Cancel = False
					RaiseEvent eSetRelationWithEntityParent(Me, tmp)
					Return If(tmp.Cancel, CheckState.Unchecked, CheckState.Checked)
				End If
			Else
				' OnCheckStatePutter calls this only when a set handler exists, so this branch
				' matters only for other callers.
				Return CheckState.Unchecked
			End If

		End Function

#End Region

#Region " Init "

		<Browsable(False)>
		<EditorBrowsable(EditorBrowsableState.Never)>
		<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
		Public Overrides Property Context As adrman
			Get
				Return MyBase.Context
			End Get
			Set(value As adrman)
				' Assigning the same context again does not rebind. Because Local.ToBindingList
				' stays in step with the context's tracked Azienda entities, later loads into that
				' context still appear in the grid.
				If value Is MyBase.Context Then Exit Property
				MyBase.Context = value
				' The grid shows every Azienda the context tracks, not only those returned by the
				' last query. A Nothing context clears the data source.
				SetDataSource(If(value Is Nothing, Nothing, Context.Azienda.Local.ToBindingList))
			End Set
		End Property

		Public Function Init() As Boolean

			'-----------------------------------------------------------------------
			If Not boInit Then
				SmallImageList = absIconManager.Current.Library(enIconSize.Size16x16)
				LargeImageList = absIconManager.Current.Library(enIconSize.Size32x32)
				' The layout is saved under the key "GrdAziende". If the load fails, boInit stays
				' False and the next call to Init loads the image lists and the layout again.
				boInit = LoadLayout("GrdAziende")
			End If
			Return boInit

		End Function

#End Region

#Region " Sync "

		Public Overloads Function Sync(ByRef cContext As adrman) As Boolean

			Dim boRet As Boolean = False

			Try
				' Keeps rows whose Stato is null or equal to "ABI". The query is deferred and runs
				' inside the other overload, whose own Try reports any database errors, so this
				' overload's Catch sees only failures while building the query.
				Dim query As IQueryable = From azienda In cContext.Azienda
										  Where azienda.Stato Is Nothing OrElse azienda.Stato = "ABI"
										  Select azienda

				boRet = Sync(cContext, query)
			Catch ex As Exception
				BaseApp.Current.GlobalLogger.Append(ex)
				boRet = False
			End Try

			Return boRet

		End Function

		Public Overloads Function Sync(ByRef cContext As adrman, ByRef query As IQueryable) As Boolean

			Dim boRet As Boolean = False

			Try
				' Load runs the query and attaches the results to the context's Local set before
				' Context is assigned, so the grid is bound to an already filled list. If Load
				' throws, Context keeps its previous value and the method returns False.
				query.Load()
				Context = cContext
				'----
				boRet = True
			Catch ex As Exception
				Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
				boRet = False
			End Try

			Return boRet

		End Function

#End Region

	End Class

End Namespace
