' Shows Dipendente entities in a grid and turns each row's checkbox into a view of whether that
' Dipendente is linked to a TEntityParent entity. The relation is never looked up or stored here.
' The check-state delegates route through OnCheckStateGetter and OnCheckStatePutter, which raise
' the eGet, eSet and eDelRelationWithEntityParent events so that subscribers find, create or
' remove the relation. Sync loads Dipendente rows into an adrman context and hands that context to
' the Context property, which binds the grid to the context's Local cache. While no handler is
' subscribed to an event, the base class check behaviour applies for that case.
Imports System.ComponentModel
Imports System.Data.Entity
Imports BrightIdeasSoftware
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.List
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework

Namespace Core.UI.Grid
    ''' <summary>
    ''' The row type is fixed to Dipendente and the context to adrman. TEntityParent only types the
    ''' relation objects passed through the events, so one grid class serves any kind of parent
    ''' entity.
    ''' </summary>
    Public Class ucGrdDipendenti(Of TEntityParent As Framework.Data.Entities.EntityBase)
        Inherits ucDataListView(Of Dipendente, adrman)

#Region "Reporting Fields"

        ''' <summary>
        ''' Indica se l'oggetto è stato correttamente inizializzato
        ''' </summary>
        ''' <remarks></remarks>
        Private boInit As Boolean = False

#End Region

#Region "Cell Editing Getter/Setter"

        ''' <summary>
        ''' Restituisce lo stato di check di un oggetto Dipendente
        ''' </summary>
        Protected Overrides Function OnCheckStateGetter(ByRef objEntity As Dipendente) _
            As CheckState
            ' A row counts as checked exactly when a subscriber reports a relation for it. A
            ' relation the context marks as Deleted comes back as Nothing, so its row shows
            ' unchecked.
            If Me.Events.Item("eGetRelationWithEntityParent") IsNot Nothing Then
                Return CType(If(Me.OnGetRelationWithEntityParent(objEntity) Is Nothing,
                                CheckState.Unchecked, CheckState.Checked), CheckState)
            Else
                ' With no eGetRelationWithEntityParent subscriber, the checkbox keeps the base
                ' class meaning.
                Return MyBase.OnCheckStateGetter(objEntity)
            End If
        End Function

        ''' <summary>
        ''' Imposta lo stato di check di un oggetto RelDipendenteEntita (relazione tra il Dipendente corrente e l'entità TEntityParent)
        ''' </summary>
        Protected Overrides Function OnCheckStatePutter(ByRef objEntity As Dipendente,
                                                        ByVal iNewValue As CheckState) _
            As CheckState
            ' Checking only asks for a new relation when an eSetRelationWithEntityParent handler
            ' exists. The returned state is what the grid keeps, so a cancelled request leaves the
            ' box unchecked.
            If iNewValue = CheckState.Checked AndAlso Me.Events.Item("eSetRelationWithEntityParent") IsNot Nothing Then
                Return Me.OnSetRelationWithEntityParent(objEntity)
            ElseIf iNewValue = CheckState.Unchecked AndAlso
                    Me.Events.Item("eDelRelationWithEntityParent") IsNot Nothing Then
                ' Unchecking goes through eDelRelationWithEntityParent. If the handler cancels,
                ' Checked is returned and the box snaps back.
                Return Me.OnDelRelationWithEntityParent(objEntity)
            Else
                ' Indeterminate values fall through to the base class, and so do Checked or
                ' Unchecked when the matching handler is missing.
                Return MyBase.OnCheckStatePutter(objEntity, iNewValue)
            End If
        End Function

#End Region

#Region "Data Context"

        ''' <summary>
        ''' Ottiene o imposta il DbContext utilizzato per inizializzare la griglia
        ''' </summary>
        <Browsable(False), EditorBrowsable(EditorBrowsableState.Never),
         DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
        Public Overloads Overrides Property Context As adrman
            Get
                Return MyBase.Context
            End Get
            Set(ByVal value As adrman)
                'se il valore è diverso da quello corrente, raccoglie il nuovo objectset e assegna la proprietà DataSource
                If value IsNot MyBase.Context Then
                    ' The base context is assigned before rebinding, so the Context getter used on
                    ' the next line already returns the new value.
                    MyBase.Context = value
                    If value IsNot Nothing Then
                        ' The grid binds to every Dipendente the context tracks locally, not just
                        ' those loaded by the last Sync query. Entities in the Deleted state are
                        ' not in Local, so they drop out of the grid, and the binding list follows
                        ' later changes to Local.
                        Me.SetDataSource(Context.Dipendente.Local.ToBindingList())
                    Else
                        ' Clearing the context empties the grid.
                        Me.SetDataSource(Nothing)
                    End If
                End If
            End Set
        End Property

#End Region

#Region "Initialize"

        ''' <summary>
        ''' Inizializza il controllo
        ''' </summary>
        ''' <remarks></remarks>
        Public Function Init() As Boolean
            ' Once layout loading has succeeded, later calls return True without reloading. After
            ' a failed load, the whole setup is repeated on the next call.
            If boInit Then Return boInit

            Me.SmallImageList = absIconManager.Current.Library(enIconSize.Size16x16)
            Me.LargeImageList = absIconManager.Current.Library(enIconSize.Size32x32)

            ' boInit takes the LoadLayout result, so the icon lists are set even when the layout
            ' cannot be loaded.
            Me.boInit = Me.LoadLayout("GrdDipendenti")

            Return Me.boInit
        End Function

#End Region

#Region "Synchronize"


        ''' <summary>
        ''' Sincronizza il contenuto della griglia rispetto ad una lista di Dipendente
        ''' </summary>
        Public Overloads Function Sync(ByRef cContext As adrman) As Boolean

            Dim boRet As Boolean = False

            ' Rows whose Stato is Nothing are kept, and only rows marked with the "DEL" status are
            ' filtered out. The query is not run here: it is passed to the two-argument Sync,
            ' which loads it.
            Try

                'inizializza la query specificando gli stati da escludere
                Dim query As IQueryable = From dipendente In cContext.Dipendente
                    Where dipendente.Stato Is Nothing OrElse dipendente.Stato <> "DEL"
                    Select dipendente

                'sincronizza i dati
                boRet = Me.Sync(cContext, query)

            Catch ex As Exception

                ' Errors while building or syncing are logged and reported as False instead of
                ' propagating to the caller.
                Framework.App.BaseApp.Current.GlobalLogger.Append(ex)

                boRet = False

            End Try

            Return boRet

        End Function


        ''' <summary>
        ''' Sincronizza il contenuto della griglia rispetto ad una lista di Dipendente
        ''' </summary>
        Public Overloads Function Sync(ByRef cContext As adrman, ByRef query As IQueryable) As Boolean

            Dim boRet As Boolean = False

            ' Load executes the query and attaches its results to the context, which is what fills
            ' Context.Dipendente.Local before the context is assigned. Passing the same context
            ' again skips rebinding, but the list already bound picks up the newly loaded rows.
            Try

                'aggiorna il dataset locale
                query.Load()

                'memorizza il contesto
                Me.Context = cContext

                ' True only when both loading and binding finished. A failure in either step is
                ' logged below and returns False, possibly after the data was already loaded.
                boRet = True

            Catch ex As Exception

                Framework.App.BaseApp.Current.GlobalLogger.Append(ex)

                boRet = False

            End Try

            Return boRet

        End Function

#End Region

#Region "Delegates"

        ''' <summary>
        ''' Rows arrive as Object. These lambdas convert each one with ObjectToEntityBase and
        ''' forward it to the overridable check-state methods above, which connects the checkbox
        ''' column to the relation events.
        ''' </summary>
        Protected Overrides Function proGetCheckStateGetterDelegate() As CheckStateGetterDelegate

            Return Function(objOriginal As Object) As CheckState
                       Return OnCheckStateGetter(ObjectToEntityBase(objOriginal))
                   End Function

        End Function

        ''' <summary>
        ''' Same conversion for writes. The CheckState returned by OnCheckStatePutter is the value
        ''' the grid keeps, which can differ from the one the user asked for.
        ''' </summary>
        Protected Overrides Function proGetCheckStatePutterDelegate() As CheckStatePutterDelegate

            Return Function(objOriginal As Object, iNewValue As CheckState) As CheckState
                       Return OnCheckStatePutter(ObjectToEntityBase(objOriginal), iNewValue)
                   End Function

        End Function

#End Region

#Region "Event Managment"

        ''' <summary>
        ''' Restituisce la relazione con l'oggetto padre
        ''' </summary>
        Protected Function OnGetRelationWithEntityParent(ByRef parent As Dipendente) As _
            IRelDipendenteEntita(Of TEntityParent)
            ' Without a subscriber there is no way to find the relation, so Nothing is returned
            ' and callers treat the row as unlinked.
            If Me.Events.Item("eGetRelationWithEntityParent") IsNot Nothing Then
                ' The args start with no value. A handler puts the found relation in Value, or
                ' leaves it Nothing when the Dipendente is not linked.
                Dim e As New Framework.CancelEventArgs(Of IRelDipendenteEntita(Of TEntityParent))()
                ' Unlike eSetRelationWithEntityParent, the sender here is the Dipendente row, not
                ' the grid.
                RaiseEvent eGetRelationWithEntityParent(parent, e)
                Dim objRel As IRelDipendenteEntita(Of TEntityParent) =
                        If(e.Cancel, Nothing, e.Value)

                ' A relation already marked Deleted in the context but not yet saved is reported
                ' as absent. For example, after a delete handler removes a row's relation,
                ' redrawing shows the row unchecked. This check is only made when a context is
                ' set.
                If objRel IsNot Nothing AndAlso Me.Context IsNot Nothing AndAlso
                   Me.Context.Entry(objRel).State = EntityState.Deleted Then
                    objRel = Nothing
                End If
                Return objRel
            Else
                Return Nothing
            End If
        End Function
        ''' <summary>
        ''' Handlers live in the component's Events list under a string key. Whether that key holds
        ''' a delegate is the one test the class uses to decide if relation handling is active.
        ''' </summary>
        Public Custom Event eGetRelationWithEntityParent As EventHandler(Of Framework.CancelEventArgs(Of IRelDipendenteEntita(Of TEntityParent)))
            AddHandler(ByVal value As EventHandler(Of Framework.CancelEventArgs(Of IRelDipendenteEntita(Of TEntityParent))))
                Dim d As EventHandler(Of Framework.CancelEventArgs(Of IRelDipendenteEntita(Of TEntityParent))) =
                        DirectCast(Me.Events.Item("eGetRelationWithEntityParent"), EventHandler(Of Framework.CancelEventArgs(Of IRelDipendenteEntita(Of TEntityParent))))
                ' Both branches end with the new handler combined into the stored delegate; the
                ' first subscriber creates the entry.
                If d Is Nothing Then
                    Me.Events.AddHandler("eGetRelationWithEntityParent", value)
                Else
                    Me.Events.Item("eGetRelationWithEntityParent") =
                        DirectCast([Delegate].Combine(d, value), EventHandler(Of Framework.CancelEventArgs(Of IRelDipendenteEntita(Of TEntityParent))))
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of Framework.CancelEventArgs(Of IRelDipendenteEntita(Of TEntityParent))))
                Dim d As EventHandler(Of Framework.CancelEventArgs(Of IRelDipendenteEntita(Of TEntityParent))) =
                        DirectCast(Me.Events.Item("eGetRelationWithEntityParent"), EventHandler(Of Framework.CancelEventArgs(Of IRelDipendenteEntita(Of TEntityParent))))
                If d Is Nothing Then
                    Me.Events.RemoveHandler("eGetRelationWithEntityParent", value)
                Else
                    ' Removing the last handler stores Nothing under the key. The Events.Item
                    ' checks then fail again, and the checkbox returns to base class behaviour.
                    Me.Events.Item("eGetRelationWithEntityParent") =
                        DirectCast([Delegate].Remove(d, value), EventHandler(Of Framework.CancelEventArgs(Of IRelDipendenteEntita(Of TEntityParent))))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As Framework.CancelEventArgs(Of IRelDipendenteEntita(Of TEntityParent)))
                ' Raising with no subscribers does nothing and leaves the args unchanged.
                Dim d As EventHandler(Of Framework.CancelEventArgs(Of IRelDipendenteEntita(Of TEntityParent))) =
                        DirectCast(Me.Events.Item("eGetRelationWithEntityParent"), EventHandler(Of Framework.CancelEventArgs(Of IRelDipendenteEntita(Of TEntityParent))))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Richiede l'assegnazione di una relazione con l'oggetto padre
        ''' </summary>
        Protected Function OnSetRelationWithEntityParent(ByRef parent As Dipendente) _
                As Windows.Forms.CheckState
            ' Without a set handler the request is refused and the box stays unchecked.
            If Me.Events.Item("eSetRelationWithEntityParent") IsNot Nothing Then
                ' If a relation already exists, no event is raised, so checking an already linked
                ' row never asks for a duplicate. Without an eGet subscriber this lookup always
                ' gives Nothing, so every check raises the event.
                If Me.OnGetRelationWithEntityParent(parent) IsNot Nothing Then
                    Return CheckState.Checked
                Else
                    ' The Dipendente being linked travels as the args value. The handler creates
                    ' the relation, or sets Cancel to refuse.
                    Dim e As New Framework.CancelEventArgs(Of Dipendente)(parent)
                    e.Cancel = False
                    RaiseEvent eSetRelationWithEntityParent(Me, e)
                    ' Checked is returned without looking the relation up again, so nothing
                    ' confirms that the handler actually made one.
                    Return If(e.Cancel, CheckState.Unchecked, CheckState.Checked)
                End If
            Else
                Return CheckState.Unchecked
            End If
        End Function
        ''' <summary>
        ''' Same Events-list storage pattern as eGetRelationWithEntityParent, keyed by this event's
        ''' name.
        ''' </summary>
        Public Custom Event eSetRelationWithEntityParent As EventHandler(Of Framework.CancelEventArgs(Of Dipendente))
            AddHandler(ByVal value As EventHandler(Of Framework.CancelEventArgs(Of Dipendente)))
                Dim d As EventHandler(Of Framework.CancelEventArgs(Of Dipendente)) =
                        DirectCast(Me.Events.Item("eSetRelationWithEntityParent"), EventHandler(Of Framework.CancelEventArgs(Of Dipendente)))
                If d Is Nothing Then
                    Me.Events.AddHandler("eSetRelationWithEntityParent", value)
                Else
                    Me.Events.Item("eSetRelationWithEntityParent") =
                        DirectCast([Delegate].Combine(d, value), EventHandler(Of Framework.CancelEventArgs(Of Dipendente)))
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of Framework.CancelEventArgs(Of Dipendente)))
                Dim d As EventHandler(Of Framework.CancelEventArgs(Of Dipendente)) =
                        DirectCast(Me.Events.Item("eSetRelationWithEntityParent"), EventHandler(Of Framework.CancelEventArgs(Of Dipendente)))
                If d Is Nothing Then
                    Me.Events.RemoveHandler("eSetRelationWithEntityParent", value)
                Else
                    Me.Events.Item("eSetRelationWithEntityParent") =
                        DirectCast([Delegate].Remove(d, value), EventHandler(Of Framework.CancelEventArgs(Of Dipendente)))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As Framework.CancelEventArgs(Of Dipendente))
                Dim d As EventHandler(Of Framework.CancelEventArgs(Of Dipendente)) =
                        DirectCast(Me.Events.Item("eSetRelationWithEntityParent"), EventHandler(Of Framework.CancelEventArgs(Of Dipendente)))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Richiede l'eliminazione di una relazione con l'oggetto padre
        ''' </summary>
        Protected Function OnDelRelationWithEntityParent(ByRef parent As Dipendente) As  _
                Windows.Forms.CheckState
            If Me.Events.Item("eDelRelationWithEntityParent") IsNot Nothing Then
                ' The relation to remove is fetched through eGetRelationWithEntityParent, so
                ' deleting also depends on a get handler. Without one, or when the relation is
                ' already gone, the row simply becomes unchecked and no event is raised.
                Dim objRel As IRelDipendenteEntita(Of TEntityParent) = OnGetRelationWithEntityParent(parent)
                If objRel Is Nothing Then
                    Return CheckState.Unchecked
                Else
                    Dim e As New Framework.CancelEventArgs(Of IRelDipendenteEntita(Of TEntityParent))(objRel)
                    e.Cancel = False
                    ' The handler receives the relation itself, with the Dipendente as sender. A
                    ' handler that marks the relation Deleted in the context makes later lookups
                    ' treat it as absent.
                    RaiseEvent eDelRelationWithEntityParent(parent, e)
                    ' Cancel keeps the row checked. Otherwise Unchecked is returned without
                    ' checking that the relation was actually removed.
                    Return If(e.Cancel, CheckState.Checked, CheckState.Unchecked)
                End If
            Else
                Return CheckState.Unchecked
            End If
        End Function
        ''' <summary>
        ''' Same storage pattern as the other two events, carrying the relation to delete.
        ''' </summary>
        Public Custom Event eDelRelationWithEntityParent As EventHandler(Of Framework.CancelEventArgs(Of IRelDipendenteEntita(Of TEntityParent)))
            AddHandler(ByVal value As EventHandler(Of Framework.CancelEventArgs(Of IRelDipendenteEntita(Of TEntityParent))))
                Dim d As EventHandler(Of Framework.CancelEventArgs(Of IRelDipendenteEntita(Of TEntityParent))) =
                        DirectCast(Me.Events.Item("eDelRelationWithEntityParent"), EventHandler(Of Framework.CancelEventArgs(Of IRelDipendenteEntita(Of TEntityParent))))
                If d Is Nothing Then
                    Me.Events.AddHandler("eDelRelationWithEntityParent", value)
                Else
                    Me.Events.Item("eDelRelationWithEntityParent") =
                        DirectCast([Delegate].Combine(d, value), EventHandler(Of Framework.CancelEventArgs(Of IRelDipendenteEntita(Of TEntityParent))))
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of Framework.CancelEventArgs(Of IRelDipendenteEntita(Of TEntityParent))))
                Dim d As EventHandler(Of Framework.CancelEventArgs(Of IRelDipendenteEntita(Of TEntityParent))) =
                        DirectCast(Me.Events.Item("eDelRelationWithEntityParent"), EventHandler(Of Framework.CancelEventArgs(Of IRelDipendenteEntita(Of TEntityParent))))
                If d Is Nothing Then
                    Me.Events.RemoveHandler("eDelRelationWithEntityParent", value)
                Else
                    Me.Events.Item("eDelRelationWithEntityParent") =
                        DirectCast([Delegate].Remove(d, value), EventHandler(Of Framework.CancelEventArgs(Of IRelDipendenteEntita(Of TEntityParent))))
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As Framework.CancelEventArgs(Of IRelDipendenteEntita(Of TEntityParent)))
                Dim d As EventHandler(Of Framework.CancelEventArgs(Of IRelDipendenteEntita(Of TEntityParent))) =
                        DirectCast(Me.Events.Item("eDelRelationWithEntityParent"), EventHandler(Of Framework.CancelEventArgs(Of IRelDipendenteEntita(Of TEntityParent))))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

#End Region

    End Class
End Namespace
