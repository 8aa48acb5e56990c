' A checkable grid of TipoMansione entities bound to an adrman context, where each row's check box
' shows and edits a relation between that row and an outside parent entity of type TEntityParent.
' Reading a check box goes through OnCheckStateGetter, which asks eGetRelationWithEntityParent
' handlers for the relation. Writing one goes through OnCheckStatePutter, which raises
' eSetRelationWithEntityParent or eDelRelationWithEntityParent and lets handlers cancel. Each
' event's handlers sit in the Events list under a string key, and whether a key has handlers
' decides between the event path and the base behaviour. Callers run Init to fix the localisation
' and load the layout, then Sync to load rows and bind the context.
Option Explicit On

Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.List

Imports System.ComponentModel
Imports System.Data.Entity

Namespace Core.UI.Grid

    Public Class ucGrdTipoMansione(Of TEntityParent As Jallavik.Framework.Data.Entities.EntityBase)
        Inherits ucDataListView(Of Entities.Main.TipoMansione, Entities.Main.adrman)

#Region "Protected"
        ''' <summary>
        ''' When a getter handler is attached, a row is checked exactly when
        ''' OnGetRelationWithEntityParent returns a relation, meaning one exists and the context
        ''' does not track it as Deleted. Without a handler the base rule applies.
        ''' </summary>
        Protected Overrides Function OnCheckStateGetter(ByRef objEntity As Entities.Main.TipoMansione) As CheckState

            If Not Events("eGetRelationWithEntityParent") Is Nothing Then

                Return If(OnGetRelationWithEntityParent(objEntity) Is Nothing, CheckState.Unchecked, CheckState.Checked)

            End If

            Return MyBase.OnCheckStateGetter(objEntity)
        End Function

        ''' <summary>
        ''' Checked goes to the set path and Unchecked to the delete path, each only when its event
        ''' has a handler. Indeterminate, or a state whose event has no handler, falls back to the
        ''' base putter. The returned CheckState is what the grid keeps, so a cancelled handler puts
        ''' the box back.
        ''' </summary>
        Protected Overrides Function OnCheckStatePutter(ByRef objEntity As Entities.Main.TipoMansione, ByVal iNewValue As CheckState) As CheckState
            If iNewValue = CheckState.Checked AndAlso Not Events("eSetRelationWithEntityParent") Is Nothing Then
                Return OnSetRelationWithEntityParent(objEntity)
            ElseIf iNewValue = CheckState.Unchecked AndAlso Not Events("eDelRelationWithEntityParent") Is Nothing Then
                Return OnDelRelationWithEntityParent(objEntity)
            End If
            Return MyBase.OnCheckStatePutter(objEntity, iNewValue)
        End Function

        ''' <summary>
        ''' Handlers receive the TipoMansione as sender and return the relation in e.Value, or set
        ''' Cancel to report none. With no handler the result is Nothing.
        ''' </summary>
        Protected Function OnGetRelationWithEntityParent(ByRef parent As Entities.Main.TipoMansione) As Entities.Main.Interfaces.IRelTipoMansioneEntita(Of TEntityParent)
            If Not Events("eGetRelationWithEntityParent") Is Nothing Then
                Dim e As New CancelEventArgs(Of Entities.Main.Interfaces.IRelTipoMansioneEntita(Of TEntityParent))

                RaiseEvent eGetRelationWithEntityParent(parent, e)

                ' Verifico lo stato dell'entiy
                Dim cEntity As Entities.Main.Interfaces.IRelTipoMansioneEntita(Of TEntityParent) = If(e.Cancel, Nothing, e.Value)

                ' A relation tracked as Deleted counts as absent, so a row whose relation was
                ' removed but not yet saved shows unchecked. When Context is Nothing (before Sync
                ' binds one), the returned relation is taken as is.
                If Not cEntity Is Nothing AndAlso
                    Not Context Is Nothing AndAlso
                    Context.Entry(cEntity).State = EntityState.Deleted Then
                    Return Nothing
                End If

                Return cEntity
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Handlers are kept in Events under a string key equal to the event name, which
        ''' OnCheckStateGetter and OnGetRelationWithEntityParent test directly. Renaming the event
        ''' without changing the key would disable the getter path.
        ''' </summary>
        Public Custom Event eGetRelationWithEntityParent As EventHandler(Of CancelEventArgs(Of Entities.Main.Interfaces.IRelTipoMansioneEntita(Of TEntityParent)))
            AddHandler(ByVal value As EventHandler(Of CancelEventArgs(Of Entities.Main.Interfaces.IRelTipoMansioneEntita(Of TEntityParent))))
                Dim d As EventHandler(Of CancelEventArgs(Of Entities.Main.Interfaces.IRelTipoMansioneEntita(Of TEntityParent))) = CType(Events("eGetRelationWithEntityParent"), EventHandler(Of CancelEventArgs(Of Entities.Main.Interfaces.IRelTipoMansioneEntita(Of TEntityParent))))
                ' The first subscriber is stored through Events.AddHandler, and later ones are
                ' combined onto the stored chain, so the key always holds one multicast delegate.
                If d Is Nothing Then
                    Events.AddHandler("eGetRelationWithEntityParent", value)
                Else
                    Events("eGetRelationWithEntityParent") = CType([Delegate].Combine(d, value), EventHandler(Of CancelEventArgs(Of Entities.Main.Interfaces.IRelTipoMansioneEntita(Of TEntityParent))))
                End If
            End AddHandler

            RemoveHandler(ByVal value As EventHandler(Of CancelEventArgs(Of Entities.Main.Interfaces.IRelTipoMansioneEntita(Of TEntityParent))))
                Dim d As EventHandler(Of CancelEventArgs(Of Entities.Main.Interfaces.IRelTipoMansioneEntita(Of TEntityParent))) = CType(Events("eGetRelationWithEntityParent"), EventHandler(Of CancelEventArgs(Of Entities.Main.Interfaces.IRelTipoMansioneEntita(Of TEntityParent))))
                ' When Delegate.Remove takes off the last handler the result is Nothing. Storing
                ' that back makes the key read as empty again, which switches the getter path off.
                If d Is Nothing Then
                    Events.RemoveHandler("eGetRelationWithEntityParent", value)
                Else
                    Events("eGetRelationWithEntityParent") = CType([Delegate].Remove(d, value), EventHandler(Of CancelEventArgs(Of Entities.Main.Interfaces.IRelTipoMansioneEntita(Of TEntityParent))))
                End If
            End RemoveHandler

            RaiseEvent(ByVal sender As Object, ByVal e As CancelEventArgs(Of Entities.Main.Interfaces.IRelTipoMansioneEntita(Of TEntityParent)))
                ' All handlers share one argument object in order, so a later handler can
                ' overwrite the Value or Cancel set by an earlier one.
                Dim d As EventHandler(Of CancelEventArgs(Of Entities.Main.Interfaces.IRelTipoMansioneEntita(Of TEntityParent))) = CType(Events("eGetRelationWithEntityParent"), EventHandler(Of CancelEventArgs(Of Entities.Main.Interfaces.IRelTipoMansioneEntita(Of TEntityParent))))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' If a live relation already exists, Checked is returned without raising the event, so
        ''' handlers are never asked to create a duplicate. Otherwise handlers get the TipoMansione
        ''' in e.Value, with Me as sender, unlike the other two events. Setting Cancel leaves the
        ''' row Unchecked.
        ''' </summary>
        Protected Function OnSetRelationWithEntityParent(ByRef parent As Entities.Main.TipoMansione) As CheckState
            If Not Events("eSetRelationWithEntityParent") Is Nothing Then
                If Not OnGetRelationWithEntityParent(parent) Is Nothing Then
                    Return CheckState.Checked
                Else
                    Dim e As New CancelEventArgs(Of Entities.Main.TipoMansione)(parent)

                    e.Cancel = False

                    RaiseEvent eSetRelationWithEntityParent(Me, e)

                    Return If(e.Cancel, CheckState.Unchecked, CheckState.Checked)
                End If
            Else
                Return CheckState.Unchecked
            End If
        End Function

        ''' <summary>
        ''' Uses the same keyed storage as the getter event. OnCheckStatePutter and
        ''' OnSetRelationWithEntityParent check this key before raising.
        ''' </summary>
        Public Custom Event eSetRelationWithEntityParent As EventHandler(Of CancelEventArgs(Of Entities.Main.TipoMansione))
            AddHandler(ByVal value As EventHandler(Of CancelEventArgs(Of Entities.Main.TipoMansione)))
                Dim d As EventHandler(Of CancelEventArgs(Of Entities.Main.TipoMansione)) = CType(Events("eSetRelationWithEntityParent"), EventHandler(Of CancelEventArgs(Of Entities.Main.TipoMansione)))
                If d Is Nothing Then
                    Events.AddHandler("eSetRelationWithEntityParent", value)
                Else
                    Events("eSetRelationWithEntityParent") = CType([Delegate].Combine(d, value), EventHandler(Of CancelEventArgs(Of Entities.Main.TipoMansione)))
                End If
            End AddHandler

            RemoveHandler(ByVal value As EventHandler(Of CancelEventArgs(Of Entities.Main.TipoMansione)))
                Dim d As EventHandler(Of CancelEventArgs(Of Entities.Main.TipoMansione)) = CType(Events("eSetRelationWithEntityParent"), EventHandler(Of CancelEventArgs(Of Entities.Main.TipoMansione)))
                If d Is Nothing Then
                    Events.RemoveHandler("eSetRelationWithEntityParent", value)
                Else
                    Events("eSetRelationWithEntityParent") = CType([Delegate].Remove(d, value), EventHandler(Of CancelEventArgs(Of Entities.Main.TipoMansione)))
                End If
            End RemoveHandler

            RaiseEvent(ByVal sender As Object, ByVal e As CancelEventArgs(Of Entities.Main.TipoMansione))
                Dim d As EventHandler(Of CancelEventArgs(Of Entities.Main.TipoMansione)) = CType(Events("eSetRelationWithEntityParent"), EventHandler(Of CancelEventArgs(Of Entities.Main.TipoMansione)))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' If no live relation exists, the result is Unchecked with no event. The lookup depends on
        ''' a getter handler: without one, cEntity is always Nothing and the delete event never
        ''' fires. Handlers get the existing relation in e.Value and should remove it. Setting
        ''' Cancel keeps the row Checked.
        ''' </summary>
        Protected Function OnDelRelationWithEntityParent(ByRef parent As Entities.Main.TipoMansione) As CheckState
            If Not Events("eDelRelationWithEntityParent") Is Nothing Then

                Dim cEntity As Entities.Main.Interfaces.IRelTipoMansioneEntita(Of TEntityParent) = OnGetRelationWithEntityParent(parent)

                If cEntity Is Nothing Then
                    Return CheckState.Unchecked
                Else
                    Dim e As New CancelEventArgs(Of Entities.Main.Interfaces.IRelTipoMansioneEntita(Of TEntityParent))(cEntity)

                    e.Cancel = False

                    RaiseEvent eDelRelationWithEntityParent(parent, e)

                    Return If(e.Cancel, CheckState.Checked, CheckState.Unchecked)
                End If
            Else
                Return CheckState.Unchecked
            End If
        End Function

        ''' <summary>
        ''' Uses the same keyed storage as the other two events. OnCheckStatePutter and
        ''' OnDelRelationWithEntityParent check this key before raising.
        ''' </summary>
        Public Custom Event eDelRelationWithEntityParent As EventHandler(Of CancelEventArgs(Of Entities.Main.Interfaces.IRelTipoMansioneEntita(Of TEntityParent)))
            AddHandler(ByVal value As EventHandler(Of CancelEventArgs(Of Entities.Main.Interfaces.IRelTipoMansioneEntita(Of TEntityParent))))
                Dim d As EventHandler(Of CancelEventArgs(Of Entities.Main.Interfaces.IRelTipoMansioneEntita(Of TEntityParent))) = CType(Events("eDelRelationWithEntityParent"), EventHandler(Of CancelEventArgs(Of Entities.Main.Interfaces.IRelTipoMansioneEntita(Of TEntityParent))))
                If d Is Nothing Then
                    Events.AddHandler("eDelRelationWithEntityParent", value)
                Else
                    Events("eDelRelationWithEntityParent") = CType([Delegate].Combine(d, value), EventHandler(Of CancelEventArgs(Of Entities.Main.Interfaces.IRelTipoMansioneEntita(Of TEntityParent))))
                End If
            End AddHandler

            RemoveHandler(ByVal value As EventHandler(Of CancelEventArgs(Of Entities.Main.Interfaces.IRelTipoMansioneEntita(Of TEntityParent))))
                Dim d As EventHandler(Of CancelEventArgs(Of Entities.Main.Interfaces.IRelTipoMansioneEntita(Of TEntityParent))) = CType(Events("eDelRelationWithEntityParent"), EventHandler(Of CancelEventArgs(Of Entities.Main.Interfaces.IRelTipoMansioneEntita(Of TEntityParent))))
                If d Is Nothing Then
                    Events.RemoveHandler("eDelRelationWithEntityParent", value)
                Else
                    Events("eDelRelationWithEntityParent") = CType([Delegate].Remove(d, value), EventHandler(Of CancelEventArgs(Of Entities.Main.Interfaces.IRelTipoMansioneEntita(Of TEntityParent))))
                End If
            End RemoveHandler

            RaiseEvent(ByVal sender As Object, ByVal e As CancelEventArgs(Of Entities.Main.Interfaces.IRelTipoMansioneEntita(Of TEntityParent)))
                Dim d As EventHandler(Of CancelEventArgs(Of Entities.Main.Interfaces.IRelTipoMansioneEntita(Of TEntityParent))) = CType(Events("eDelRelationWithEntityParent"), EventHandler(Of CancelEventArgs(Of Entities.Main.Interfaces.IRelTipoMansioneEntita(Of TEntityParent))))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event
#End Region

#Region "Public"
        ''' <summary>
        ''' The setter only acts when a different instance is assigned. It rebinds the grid to the
        ''' context's Local TipoMansione view, so only entities already tracked by that context
        ''' appear. Nothing clears the data source. Assigning the same context again does not
        ''' rebind.
        ''' </summary>
        <Browsable(False), _
         EditorBrowsable(EditorBrowsableState.Never), _
         DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Overrides Property Context() As Entities.Main.adrman
            Get
                Return MyBase.Context
            End Get
            Set(ByVal value As Entities.Main.adrman)
                If Not value Is MyBase.Context Then
                    MyBase.Context = value
                    SetDataSource(If(value Is Nothing, Nothing, Context.TipoMansione.Local.ToBindingList))
                End If
            End Set
        End Property

        ''' <summary>
        ''' Language code that the parameterless Sync filters on. Set it before Init to override the
        ''' default that Init would choose.
        ''' </summary>
        <Browsable(False), _
         EditorBrowsable(EditorBrowsableState.Never), _
         DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Overridable Property Localizzazione() As String
            Get
                Return sLocalizzazione
            End Get
            Set(ByVal value As String)
                sLocalizzazione = value
            End Set
        End Property

        ''' <summary>
        ''' boInit becomes True only when LoadLayout("GrdMansioni") succeeds, so after a failed load
        ''' the next call retries and reassigns the image lists. The localisation default is taken
        ''' only when none is set. For example, BaseApp.Localisation "en" gives "EN", while an empty
        ''' value gives "IT".
        ''' </summary>
        Public Function Init() As Boolean
            If Not boInit Then
                'Localizzazione del template
                If String.IsNullOrEmpty(sLocalizzazione) Then
                    sLocalizzazione = If(String.IsNullOrEmpty(BaseApp.Localisation), "IT", BaseApp.Localisation.ToUpperInvariant)
                End If
                SmallImageList = Jallavik.Framework.UI.Icons.absIconManager.Current.Library(Jallavik.Framework.UI.Icons.enIconSize.Size16x16)
                LargeImageList = Jallavik.Framework.UI.Icons.absIconManager.Current.Library(Jallavik.Framework.UI.Icons.enIconSize.Size32x32)
                boInit = LoadLayout("GrdMansioni")
            End If
            Return boInit
        End Function

        ''' <summary>
        ''' Selects rows whose Stato is null or "ABI" and whose Localizzazione matches, ordered by
        ''' ID, then delegates to the overload below. sLocalizzazione is read at call time, so while
        ''' it is still empty only rows with an empty Localizzazione match. Any exception is logged
        ''' and turned into False.
        ''' </summary>
        Public Function Sync(ByRef cContext As Entities.Main.adrman) As Boolean
            Dim boResult As Boolean = False

            Try
                Dim cQuery As IQueryable = From mansione In cContext.TipoMansione
                                           Where (mansione.Stato Is Nothing OrElse mansione.Stato = "ABI") AndAlso
                                                 mansione.Localizzazione = sLocalizzazione
                                           Order By mansione.ID
                                           Select mansione

                boResult = Sync(cContext, cQuery)
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
                boResult = False
            End Try

            Return boResult
        End Function

        ''' <summary>
        ''' Loading first puts every result into the context's tracked entities, so the Local
        ''' binding list is already filled when the Context setter binds it. If Load throws, Context
        ''' stays unchanged and False is returned.
        ''' </summary>
        Public Function Sync(ByRef cContext As Entities.Main.adrman, ByRef query As IQueryable) As Boolean
            Dim boResult As Boolean = False

            Try
                query.Load()
                Me.Context = cContext
                boResult = True
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
                boResult = False
            End Try

            Return boResult
        End Function
#End Region

#Region "CheckState"
        ''' <summary>
        ''' The grid's callbacks pass untyped row objects. These lambdas convert them through
        ''' ObjectToEntityBase and forward them, so all check logic lives in OnCheckStateGetter and
        ''' OnCheckStatePutter.
        ''' </summary>
        Protected Overrides Function proGetCheckStateGetterDelegate() As BrightIdeasSoftware.CheckStateGetterDelegate
            Return Function(objOriginal As Object) OnCheckStateGetter(ObjectToEntityBase(objOriginal))
        End Function

        Protected Overrides Function proGetCheckStatePutterDelegate() As BrightIdeasSoftware.CheckStatePutterDelegate
            Return Function(objOriginal As Object, iNewValue As CheckState) OnCheckStatePutter(ObjectToEntityBase(objOriginal), iNewValue)
        End Function
#End Region

#Region "Private"
        ''' <summary>
        ''' The empty starting value is what makes Init choose a default localisation. boInit
        ''' records only a successful layout load.
        ''' </summary>
        Private sLocalizzazione As String = String.Empty
        Private boInit As Boolean = False
#End Region

    End Class

End Namespace
