Imports System.Data.Entity
Imports Jallavik.Framework.Data.Entities

Namespace Core.UI.Grid
Public Class ucGrdBlob(Of TEntityParent As {EntityBase})
  Inherits Framework.UI.List.ucDataListView(Of Entities.Main.fraBLOB, Entities.Main.adrman)

  Private boInit As Boolean = False

#Region "Eventi relazione"
  ''' <summary>
  ''' Handlers are stored in the control's Events list under this key string. The Is Nothing checks
  ''' in the check-state methods use the same literal, so a renamed key must change everywhere at
  ''' once. Get handlers receive the row's fraBLOB as sender and put the relation in e.Value;
  ''' leaving it Nothing or setting Cancel means no relation.
  ''' </summary>
  Public Custom Event eGetRelationWithEntityParent As EventHandler(Of Framework.CancelEventArgs(Of Entities.Main.relItemFraBLOB))
    AddHandler(ByVal value As EventHandler(Of Framework.CancelEventArgs(Of Entities.Main.relItemFraBLOB)))
      Dim handler As EventHandler(Of Framework.CancelEventArgs(Of Entities.Main.relItemFraBLOB)) = CType(Events.Item("eGetRelationWithEntityParent"), EventHandler(Of Framework.CancelEventArgs(Of Entities.Main.relItemFraBLOB)))
      If handler Is Nothing Then
        Events.AddHandler("eGetRelationWithEntityParent", value)
      Else
        ' Combining into the existing entry keeps a single delegate per key, so the presence
        ' checks see one entry holding every subscriber.
        Events.Item("eGetRelationWithEntityParent") = CType([Delegate].Combine(handler, value), EventHandler(Of Framework.CancelEventArgs(Of Entities.Main.relItemFraBLOB)))
      End If
    End AddHandler
    RemoveHandler(ByVal value As EventHandler(Of Framework.CancelEventArgs(Of Entities.Main.relItemFraBLOB)))
      Dim handler As EventHandler(Of Framework.CancelEventArgs(Of Entities.Main.relItemFraBLOB)) = CType(Events.Item("eGetRelationWithEntityParent"), EventHandler(Of Framework.CancelEventArgs(Of Entities.Main.relItemFraBLOB)))
      If handler Is Nothing Then
        Events.RemoveHandler("eGetRelationWithEntityParent", value)
      Else
        ' Delegate.Remove yields Nothing when the last handler goes, which leaves the entry
        ' Nothing. The check-state methods then fall back to the base class behaviour.
        Events.Item("eGetRelationWithEntityParent") = CType([Delegate].Remove(handler, value), EventHandler(Of Framework.CancelEventArgs(Of Entities.Main.relItemFraBLOB)))
      End If
    End RemoveHandler
    RaiseEvent(ByVal sender As Object, ByVal e As Framework.CancelEventArgs(Of Entities.Main.relItemFraBLOB))
      ' With no subscriber nothing is invoked and the event args stay as they were created.
      Dim handler As EventHandler(Of Framework.CancelEventArgs(Of Entities.Main.relItemFraBLOB)) = CType(Events.Item("eGetRelationWithEntityParent"), EventHandler(Of Framework.CancelEventArgs(Of Entities.Main.relItemFraBLOB)))
      If Not handler Is Nothing Then
        handler.Invoke(sender, e)
      End If
    End RaiseEvent
  End Event

  ''' <summary>
  ''' Handlers receive the grid as sender and the row's fraBLOB in e.Value; setting Cancel keeps the
  ''' row unchecked.
  ''' </summary>
  Public Custom Event eSetRelationWithEntityParent As EventHandler(Of Framework.CancelEventArgs(Of Entities.Main.fraBLOB))
    AddHandler(ByVal value As EventHandler(Of Framework.CancelEventArgs(Of Entities.Main.fraBLOB)))
      Dim handler As EventHandler(Of Framework.CancelEventArgs(Of Entities.Main.fraBLOB)) = CType(Events.Item("eSetRelationWithEntityParent"), EventHandler(Of Framework.CancelEventArgs(Of Entities.Main.fraBLOB)))
      If handler Is Nothing Then
        Events.AddHandler("eSetRelationWithEntityParent", value)
      Else
        Events.Item("eSetRelationWithEntityParent") = CType([Delegate].Combine(handler, value), EventHandler(Of Framework.CancelEventArgs(Of Entities.Main.fraBLOB)))
      End If
    End AddHandler
    RemoveHandler(ByVal value As EventHandler(Of Framework.CancelEventArgs(Of Entities.Main.fraBLOB)))
      Dim handler As EventHandler(Of Framework.CancelEventArgs(Of Entities.Main.fraBLOB)) = CType(Events.Item("eSetRelationWithEntityParent"), EventHandler(Of Framework.CancelEventArgs(Of Entities.Main.fraBLOB)))
      If handler Is Nothing Then
        Events.RemoveHandler("eSetRelationWithEntityParent", value)
      Else
        Events.Item("eSetRelationWithEntityParent") = CType([Delegate].Remove(handler, value), EventHandler(Of Framework.CancelEventArgs(Of Entities.Main.fraBLOB)))
      End If
    End RemoveHandler
    RaiseEvent(ByVal sender As Object, ByVal e As Framework.CancelEventArgs(Of Entities.Main.fraBLOB))
      Dim handler As EventHandler(Of Framework.CancelEventArgs(Of Entities.Main.fraBLOB)) = CType(Events.Item("eSetRelationWithEntityParent"), EventHandler(Of Framework.CancelEventArgs(Of Entities.Main.fraBLOB)))
      If Not handler Is Nothing Then
        handler.Invoke(sender, e)
      End If
    End RaiseEvent
  End Event

  ''' <summary>
  ''' Handlers receive the row's fraBLOB as sender and the existing relItemFraBLOB in e.Value;
  ''' setting Cancel keeps the row checked.
  ''' </summary>
  Public Custom Event eDelRelationWithEntityParent As EventHandler(Of Framework.CancelEventArgs(Of Entities.Main.relItemFraBLOB))
    AddHandler(ByVal value As EventHandler(Of Framework.CancelEventArgs(Of Entities.Main.relItemFraBLOB)))
      Dim handler As EventHandler(Of Framework.CancelEventArgs(Of Entities.Main.relItemFraBLOB)) = CType(Events.Item("eDelRelationWithEntityParent"), EventHandler(Of Framework.CancelEventArgs(Of Entities.Main.relItemFraBLOB)))
      If handler Is Nothing Then
        Events.AddHandler("eDelRelationWithEntityParent", value)
      Else
        Events.Item("eDelRelationWithEntityParent") = CType([Delegate].Combine(handler, value), EventHandler(Of Framework.CancelEventArgs(Of Entities.Main.relItemFraBLOB)))
      End If
    End AddHandler
    RemoveHandler(ByVal value As EventHandler(Of Framework.CancelEventArgs(Of Entities.Main.relItemFraBLOB)))
      Dim handler As EventHandler(Of Framework.CancelEventArgs(Of Entities.Main.relItemFraBLOB)) = CType(Events.Item("eDelRelationWithEntityParent"), EventHandler(Of Framework.CancelEventArgs(Of Entities.Main.relItemFraBLOB)))
      If handler Is Nothing Then
        Events.RemoveHandler("eDelRelationWithEntityParent", value)
      Else
        Events.Item("eDelRelationWithEntityParent") = CType([Delegate].Remove(handler, value), EventHandler(Of Framework.CancelEventArgs(Of Entities.Main.relItemFraBLOB)))
      End If
    End RemoveHandler
    RaiseEvent(ByVal sender As Object, ByVal e As Framework.CancelEventArgs(Of Entities.Main.relItemFraBLOB))
      Dim handler As EventHandler(Of Framework.CancelEventArgs(Of Entities.Main.relItemFraBLOB)) = CType(Events.Item("eDelRelationWithEntityParent"), EventHandler(Of Framework.CancelEventArgs(Of Entities.Main.relItemFraBLOB)))
      If Not handler Is Nothing Then
        handler.Invoke(sender, e)
      End If
    End RaiseEvent
  End Event
#End Region

#Region "Check management"

#Region "Check - Get"
  ''' <summary>
  ''' Ritorna un valore, valutato in base a un oggetto, che definisce l'eventuale 
  ''' richiesta di check su una riga.
  ''' </summary>
  ''' <param name="objEntity">L'entità rappresentata nella riga da spuntare.</param>
  ''' <returns>Un valore che definisce lo stato di selezione della riga. Se non viene trattato
  ''' l'evento eGetRelationWithEntityParent ritorna il valore di default della classe base.</returns>
  ''' <remarks></remarks>
  Protected Overrides Function OnCheckStateGetter(ByRef objEntity As Entities.Main.fraBLOB) As CheckState
    'Verifico che vi sia un eventuale evento associato alla gestione del check
    If Not Events.Item("eGetRelationWithEntityParent") Is Nothing Then
      'Eseguo la propagazione dell'evento, lascio che sia il generico risolvere 
      'la relazione (se disponibile), fornendo dall'esterno l'oggetto che rappresenta 
      'la relazione
      Return If(Me.OnGetRelationWithEntityParent(objEntity) Is Nothing, CheckState.Unchecked, CheckState.Checked)
    Else
      'Se non riesco a definire se implementare la relazione o meno, ritorno 
      'un valore di default deciso a priori
      Return MyBase.OnCheckStateGetter(objEntity)
    End If
  End Function
#End Region

#Region "Check - Put"
  ''' <summary>
  ''' Ritorna un valore, gestito in base a un oggetto e al nuovo stato di check di una riga.
  ''' </summary>
  ''' <param name="objEntity">L'entità da gestire in base allo stato di check della riga.</param>
  ''' <param name="iNewValue">Un valore che definisce lo stato di selezione della riga.</param>
  ''' <returns>Un valore che definisce lo stato di selezione della riga. Se non vengono 
  ''' trattati gli eventi di relazione ritorna il valore di default della classe base.</returns>
  ''' <remarks></remarks>
  Protected Overrides Function OnCheckStatePutter(ByRef objEntity As Entities.Main.fraBLOB, ByVal iNewValue As System.Windows.Forms.CheckState) As System.Windows.Forms.CheckState
    'Verifico se la relazioen è stat aattivata (Checked)
    If iNewValue = CheckState.Checked AndAlso Not Events.Item("eSetRelationWithEntityParent") Is Nothing Then
      'Verifico se la relazione deve essere creata
      Return Me.OnSetRelationWithEntityParent(objEntity)
    ElseIf iNewValue = CheckState.Unchecked AndAlso Not Events.Item("eDelRelationWithEntityParent") Is Nothing Then
      'Verifico se la relazione deve essere eliminata
      Return Me.OnDelRelationWithEntityParent(objEntity)
    Else
      'Se non riesco a definire lo stato della relazione ritorno il valore di default 
      'indicato a priori
      Return MyBase.OnCheckStatePutter(objEntity, iNewValue)
    End If
  End Function
#End Region

#Region "Metodi generici gestione relazione"

#Region "Get"
  ''' <summary>
  ''' Ritorna l'oggetto relationship tra l'entità corrente (child) e quella parent.
  ''' </summary>
  ''' <param name="parent">L'entità parent della relazione.</param>
  ''' <returns>La relazione tra le due entità.</returns>
  ''' <remarks></remarks>
  Protected Function OnGetRelationWithEntityParent(ByRef parent As Entities.Main.fraBLOB) As Entities.Main.relItemFraBLOB
    'Raise events
    'Definisco l'oggetto relazione e lo restituisco
    If Not Events.Item("eGetRelationWithEntityParent") Is Nothing Then
      'Definisco l'evento dicendo che, se mi viene restiutito Nothing, non cerco di verificare il contesto.
      Dim eventArgs As New Framework.CancelEventArgs(Of Entities.Main.relItemFraBLOB)()
      RaiseEvent eGetRelationWithEntityParent(parent, eventArgs)
      ' Cancel wins over any Value a handler set, so a cancelled lookup counts as no relation.
      Dim obj As Entities.Main.relItemFraBLOB = If(eventArgs.Cancel, Nothing, eventArgs.Value)
      ' A relation already marked Deleted in the context but not yet saved counts as absent. The
      ' row then shows unchecked, and checking it again raises the set event. Without a context
      ' this test is skipped.
      If Not obj Is Nothing AndAlso Not Context Is Nothing AndAlso CType(Context, Entities.Main.adrman).Entry(Of Entities.Main.relItemFraBLOB)(obj).State = EntityState.Deleted Then
        Return Nothing
      Else
        Return obj
      End If
    Else
      Return Nothing
    End If
  End Function
#End Region

#Region "Set"
  ''' <summary>
  ''' Definisce lo stato di relationship tra entità corrente e quella parent.
  ''' </summary>
  ''' <param name="parent">L'entità parent e padre della relazione.</param>
  ''' <returns>Esito dell'operazione.</returns>
  ''' <remarks></remarks>
  Protected Function OnSetRelationWithEntityParent(ByRef parent As Entities.Main.fraBLOB) As CheckState
    'Raise events
    'Indico che gli ucEntity destinati ad essere correlati a parent devono 
    'essere inizializzati in base a quest'ultimo.
    If Not Events.Item("eSetRelationWithEntityParent") Is Nothing Then
      'Se presente una relazione non eseguo nessuna operazione di creazione
      If Not OnGetRelationWithEntityParent(parent) Is Nothing Then
        ' An existing relation means there is nothing to create, so set handlers never see a
        ' request for a relation that already exists.
        Return CheckState.Checked
      End If
      Dim eventArgs As New Framework.CancelEventArgs(Of Entities.Main.fraBLOB)(parent)
      eventArgs.Cancel = False
      ' Unlike the get and delete events, which pass the fraBLOB as sender, this one passes the
      ' grid.
      RaiseEvent eSetRelationWithEntityParent(Me, eventArgs)
      ' The returned state becomes the row's check state, so a cancelled creation leaves the box
      ' unchecked.
      Return If(eventArgs.Cancel, CheckState.Unchecked, CheckState.Checked)
    Else
      Return CheckState.Unchecked
    End If
  End Function
#End Region

#Region "Del"
  ''' <summary>
  ''' Rimuove la relationship tra entità corrente e quella parent.
  ''' </summary>
  ''' <param name="parent">L'entità parent della relazione.</param>
  ''' <returns>Esito dell'operazione.</returns>
  ''' <remarks></remarks>
  Protected Function OnDelRelationWithEntityParent(ByRef parent As Entities.Main.fraBLOB) As CheckState
    'Raise events
    'Rimuovo la relazione corrente eliminando la correlazione ad entityparent.
    If Not Events.Item("eDelRelationWithEntityParent") Is Nothing Then
      ' This uses the same lookup as the getter, so a relation already marked Deleted is treated
      ' as gone and the delete event is not raised for it again.
      Dim fatherRelationship As Entities.Main.relItemFraBLOB = OnGetRelationWithEntityParent(parent)
      If fatherRelationship Is Nothing Then
        'Se non c'è la relazione non faccio nulla. 
        Return CheckState.Unchecked
      End If
      Dim eventArgs As New Framework.CancelEventArgs(Of Entities.Main.relItemFraBLOB)(fatherRelationship)
      eventArgs.Cancel = False
      RaiseEvent eDelRelationWithEntityParent(parent, eventArgs)
      ' A cancelled removal keeps the box checked.
      Return If(eventArgs.Cancel, CheckState.Checked, CheckState.Unchecked)
    Else
      Return CheckState.Unchecked
    End If
  End Function
#End Region

#End Region
#End Region

  <ComponentModel.Browsable(False)> _
  <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public Overrides Property Context() As Entities.Main.adrman
    Get
      Return MyBase.Context
    End Get
    Set(value As Entities.Main.adrman)
      ' Rebinding only on a new instance stops repeated Sync calls on the same context from
      ' resetting the grid's data source.
      If Not (value Is MyBase.Context) Then
        MyBase.Context = value
        ' Local holds every fraBLOB the context tracks, so the grid also shows blobs loaded into
        ' this context elsewhere, not only those matched by Sync's query. Nothing empties the grid.
        Me.SetDataSource(If(value Is Nothing, Nothing, Context.fraBLOB.Local.ToBindingList))
      End If
    End Set
  End Property
  Public Function Init() As Boolean
    ' boInit takes the LoadLayout result, so a failed load leaves it False and the next call
    ' repeats the setup. Once it is True, later calls return at once.
    If Not boInit Then
      'Qui eseguo le inizializzazioni della collection
      Me.RowHeight = 64
      'Carico il layout
      boInit = Me.LoadLayout("GrdBlob")
    End If
    Return boInit
  End Function
  ''' <summary>
  ''' Only blobs with both Anteprima and Oggetto set and a Tipo of "LOG" or "PIC" are loaded. A
  ''' Nothing Tipo compares as an empty string and so never matches. Exceptions are logged and
  ''' reported as False.
  ''' </summary>
  Public Function Sync(ByRef cContext As Entities.Main.adrman) As Boolean
    'Dichiaro la variabile di ritorno
    Dim boRit As Boolean = False
    'Eseguo il tentativo di connessione e il cambio del datasource
    Try
      'Lancio la query di caricamento dati
      Dim query As IQueryable = From blob As Entities.Main.fraBLOB In cContext.fraBLOB
                                Where Not blob.Anteprima Is Nothing AndAlso
                                      Not blob.Oggetto Is Nothing AndAlso
                                      (If(blob.Tipo Is Nothing, String.Empty, blob.Tipo) = "LOG" Or If(blob.Tipo Is Nothing, String.Empty, blob.Tipo) = "PIC")
                                Select blob
      ' The query above is only composed here; it runs inside the overload's Load call.
      boRit = Sync(cContext, query)
    Catch ex As Exception
      'Recupero il logger attuale e appendo
      Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
      'Definisco il valore di ritorno
      boRit = False
    End Try
    'Ritorno
    Return boRit
  End Function
  ''' <summary>
  ''' query must come from cContext: Load attaches its rows to the context that built it, and only
  ''' cContext.Local reaches the grid. Loading before assigning Context leaves the grid on its
  ''' previous context when the load throws.
  ''' </summary>
  Public Function Sync(ByRef cContext As Entities.Main.adrman, ByRef query As IQueryable) As Boolean
    'Dichiaro la variabile di ritorno
    Dim boRit As Boolean = False
    'Eseguo il tentativo di connessione e il cambio del datasource
    Try
      'Carico i dati
      query.Load()
      'Assegno il context
      Context = cContext
      'Definisco il valore di ritorno
      boRit = True
    Catch ex As Exception
      'Recupero il logger attuale e appendo
      Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
      'Definisco il valore di ritorno
      boRit = False
    End Try
    'Ritorno
    Return boRit
  End Function

  Protected Overrides Function proGetCheckStateGetterDelegate() As BrightIdeasSoftware.CheckStateGetterDelegate
    ' ObjectListView hands over the row object untyped, so it is turned into the entity before the
    ' relation logic runs.
    Return Function(objOriginal As Object) OnCheckStateGetter(ObjectToEntityBase(objOriginal))
  End Function
  Protected Overrides Function proGetCheckStatePutterDelegate() As BrightIdeasSoftware.CheckStatePutterDelegate
    Return Function(objOriginal As Object, iNewValue As CheckState) OnCheckStatePutter(ObjectToEntityBase(objOriginal), iNewValue)
  End Function
End Class
End Namespace
