Imports System.Data.Entity

Namespace Core.UI.Grid
<ComponentModel.ToolboxItem(True)> _
Public Class ucGrdDipendenti
  Inherits Framework.UI.List.ucDataListView(Of Entities.Main.Dipendente, Entities.Main.adrman)

  Private boInit As Boolean = False

  <ComponentModel.Browsable(False)> _
  <ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)> _
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
  Public Overrides Property Context() As Entities.Main.adrman
    Get
      Return MyBase.Context
    End Get
    Set(value As Entities.Main.adrman)
      ' Rebinding only on a new instance keeps repeated Sync calls on the same context from
      ' resetting the grid's data source.
      If Not (value Is MyBase.Context) Then
        'Devo evitare che il set avvenga se non ci sono cambiamenti
        MyBase.Context = value
        ' Local covers every Dipendente the context tracks, including ones loaded elsewhere.
        Me.SetDataSource(If(value Is Nothing, Nothing, MyBase.Context.Dipendente.Local.ToBindingList))
      End If
    End Set
  End Property
  Public Function Init() As Boolean
    ' A failed LoadLayout leaves boInit False, so the image lists and the layout are set up again
    ' on the next call.
    If Not boInit Then
      'Qui eseguo le inizializzazioni della collection
      MyBase.SmallImageList = Framework.UI.Icons.absIconManager.Current.Library(16)
      MyBase.LargeImageList = Framework.UI.Icons.absIconManager.Current.Library(32)
      'Carico il layout
      boInit = Me.LoadLayout("GrdDipendenti")
    End If
    Return boInit
  End Function
  ''' <summary>
  ''' Loads every employee with no filter; failures are logged and return False.
  ''' </summary>
  Public Function Sync(ByRef cContext As Entities.Main.adrman) As Boolean
    'Dichiaro la variabile di ritorno
    Dim boRit As Boolean = False
    'Eseguo il tentativo di connessione e il cambio del datasource
    Try
      'Lancio la query di caricamento dati
      Dim query As IQueryable = From dipendente As Entities.Main.Dipendente In cContext.Dipendente
                                Select dipendente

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
  ''' query must come from cContext, since only cContext.Local feeds the grid. Load runs first, so a
  ''' failing load leaves the previous context bound.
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
End Class
End Namespace
