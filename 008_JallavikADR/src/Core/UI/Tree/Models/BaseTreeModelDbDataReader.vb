Imports Jallavik.Framework

Namespace Core.UI.Tree.Models
  ''' <summary>
  ''' Model whose children come from a DbDataReader supplied by a DataLoading handler. Rows are
  ''' matched to existing children by the GUID column.
  ''' </summary>
  Public Class BaseTreeModelDbDataReader
    Inherits AbstractBaseTreeModelEventHelper
    Implements Interfaces.ITreeModelEventHelperDbDataReader

#Region "events"
    Public Shadows Custom Event DataLoading As Events.BaseTreeModelCancelEventHandler(Of Events.BaseTreeModelDataLoadingCancelEventArgs) Implements Interfaces.ITreeModelEventHelperDbDataReader.DataLoading
      AddHandler(ByVal value As Events.BaseTreeModelCancelEventHandler(Of Events.BaseTreeModelDataLoadingCancelEventArgs))
        Dim dHandler As Events.BaseTreeModelCancelEventHandler(Of Events.BaseTreeModelDataLoadingCancelEventArgs) = DirectCast(Me.Events.Item(EVENT_LOAD), Events.BaseTreeModelCancelEventHandler(Of Events.BaseTreeModelDataLoadingCancelEventArgs))
        If (dHandler Is Nothing) Then
          Me.Events.AddHandler(EVENT_LOAD, value)
        Else
          Me.Events.Item(EVENT_LOAD) = [Delegate].Combine(dHandler, value)
        End If
      End AddHandler
      RemoveHandler(ByVal value As Events.BaseTreeModelCancelEventHandler(Of Events.BaseTreeModelDataLoadingCancelEventArgs))
        Dim dHandler As Events.BaseTreeModelCancelEventHandler(Of Events.BaseTreeModelDataLoadingCancelEventArgs) = DirectCast(Me.Events.Item(EVENT_LOAD), Events.BaseTreeModelCancelEventHandler(Of Events.BaseTreeModelDataLoadingCancelEventArgs))
        If (dHandler Is Nothing) Then
          Me.Events.RemoveHandler(EVENT_LOAD, value)
        Else
          Me.Events.Item(EVENT_LOAD) = [Delegate].Remove(dHandler, value)
        End If
      End RemoveHandler
      RaiseEvent(ByVal sender As Aga.Controls.Tree.ITreeModel, ByVal e As Events.BaseTreeModelDataLoadingCancelEventArgs)
        Dim dHandler As Events.BaseTreeModelCancelEventHandler(Of Events.BaseTreeModelDataLoadingCancelEventArgs) = DirectCast(Me.Events.Item(EVENT_LOAD), Events.BaseTreeModelCancelEventHandler(Of Events.BaseTreeModelDataLoadingCancelEventArgs))
        If (Not (dHandler Is Nothing)) Then
          dHandler.Invoke(sender, e)
        End If
      End RaiseEvent
    End Event
#End Region

    ''' <summary>
    ''' Returns Nothing when no handler is registered or when a handler cancels. With nNode Nothing
    ''' the parameterless args are used.
    ''' </summary>
    Friend Function OnDataLoading(ByVal nNode As BaseNode) As System.Data.Common.DbDataReader Implements Interfaces.ITreeModelEventHelperDbDataReader.OnDataLoading
      Dim args As Events.BaseTreeModelDataLoadingCancelEventArgs

      If (Not (_events Is Nothing OrElse Me.Events.Item(EVENT_LOAD) Is Nothing)) Then
        args = If(nNode Is Nothing, New Events.BaseTreeModelDataLoadingCancelEventArgs(), New Events.BaseTreeModelDataLoadingCancelEventArgs(nNode))
        RaiseEvent DataLoading(Me, args)
        If (args.Cancel) Then
          Return Nothing
        Else
          Return args.DataReader
        End If
      Else
        Return Nothing
      End If
    End Function

    Protected Overrides Function proProcessChildrenInternal(ByRef nParent As BaseNode) As IEnumerable
      Dim iResponse As IEnumerable

      ' --- chiamo l'evento che mi fornirà il DBDataReader
      Dim cData As System.Data.Common.DbDataReader = OnDataLoading(nParent)

      ' --- se trovo un ds
      If (Not (cData Is Nothing OrElse cData.IsClosed)) Then
        ' --- inizializzo
        Dim I As Integer = 0
        ' dtLoad is one timestamp for the whole pass, so every node touched is stamped alike.
        ' iOffset starts at the old child count and loses one per matched node; for example, 5 old
        ' children with 3 matched leaves 2 unmatched for proCleanNode.
        Dim dtLoad As DateTime = Now, iOffset As Integer = nParent.Nodes.Count
        ' --- ciclo sui dati
        While (cData.Read)
          ' --- provo a leggere un identificatore GUID
          ' - ho cambiato il sistema di leggere il GUID dalla Datareader
          '       consentendo il return di un valore di default
          '       invece di un VbNO (che mi torna una callstack annidata)
          Dim cGUID As Guid = CType(Framework.App.BaseApp.NotNull(Of Object)(cData.Item("GUID"), Guid.Empty), Guid)

          ' --- prendo LDM
          Dim cLDM As DateTime = CType(Framework.App.BaseApp.NotNull(Of Object)(cData.Item("dtModifica"), DateTime.MinValue), DateTime)

          ' --- cerco se c'è il nodo con lo stesso GUID
          Dim nNode As BaseNode = proFindNodeByGUID(nParent, cGUID, False)
          ' A NULL GUID reads as Guid.Empty and a NULL dtModifica as DateTime.MinValue, so such
          ' rows still match or load instead of throwing.
          If (nNode Is Nothing) Then
            ' --- non ho stesso ID > aggiungo un elemento
            nNode = Factory.Create(String.Empty, nParent.GroupName, cData)
            ' The new node is built from the current row, takes the parent's group name, and
            ' belongs to this model.
            nNode.Model = Me
            nNode.UltimoAggiornamento = dtLoad
            nParent.InsertChild(I, nNode, True)
          Else
            ' --- ho stesso id
            ' --- verifico la LDM
            If (Date.Compare(nNode.UltimaModifica, cLDM) <> 0) Then
              ' Reloads whenever the stored modification time differs in either direction, not
              ' only when the row is newer.
              nNode.Load(cData)
            End If
            ' --- aggiorno ultimo update   
            nNode.UltimoAggiornamento = dtLoad
            ' --- decremento il counter degli elementi iniziali presenti (xchè c'è anche questo)
            iOffset = iOffset - 1
            ' --- verifico l'indice del nodo
            If (nNode.Index <> I) Then
              ' --- sistemo l'indice del nodo
              nParent.Nodes.RemoveAt(nNode.Index)
              ' With distinct GUIDs the node's current index is past I, because earlier slots
              ' already hold this pass's nodes. Removing it first therefore does not shift the
              ' target position.
              nParent.InsertChild(I, nNode)
            End If
          End If
          ' --- incremento il contatore
          I += 1
        End While
        ' --- libero risorse
        cData.Close()
        ' The reader is closed here after the last row, so a handler cannot reuse it after this
        ' call.
        cData = Nothing
        ' --- verifico se ho nodi non updated 
        proCleanNode(nParent, dtLoad, iOffset)

        ' --- return
        iResponse = nParent.Nodes
      Else
        ' A missing, cancelled or closed reader yields Nothing rather than an empty list, and
        ' existing children are left untouched.
        iResponse = Nothing
      End If

      Return iResponse
    End Function

#Region "costructors"
    ''' <summary>
    ''' Costruttore primario
    ''' </summary>
    ''' <param name="sRootGroupNameNEW">Nome del gruppo (che verrà assegnato alla ROOT</param>
    Public Sub New(ByVal sRootGroupNameNEW As String)
      ' The root gets a fresh node with this group name and no shared event list.
      Me.New(New BaseNode(sRootGroupNameNEW), Nothing)
    End Sub
    Public Sub New(ByVal nRootNEW As BaseNode)
      ' Reuses the event list of the root's current model, so that model's subscribers also
      ' receive this model's events.
      Me.New(nRootNEW, If((Not (nRootNEW Is Nothing) AndAlso Not (nRootNEW.Model Is Nothing) AndAlso TypeOf (nRootNEW.Model) Is Interfaces.ITreeModelEventHelper), DirectCast(nRootNEW.Model, Interfaces.ITreeModelEventHelper).Events, Nothing))
    End Sub

    ''' <summary>
    ''' Costruttore che accetta anche entità per gestire gli eventi
    ''' </summary>
    ''' <param name="sRootGroupNameNEW">Nome del gruppo (che verrà assegnato alla ROOT</param>
    ''' <param name="cEventsNEW">Collezione per gestire gli eventi</param>
    Public Sub New(ByVal sRootGroupNameNEW As String, ByVal cEventsNEW As System.ComponentModel.EventHandlerList)
      Me.New(New BaseNode(sRootGroupNameNEW), cEventsNEW)
    End Sub
    Public Sub New(ByVal nRootNEW As BaseNode, ByVal cEventsNEW As System.ComponentModel.EventHandlerList)
      MyBase.New(nRootNEW, cEventsNEW)
    End Sub
#End Region
    
  End Class
End Namespace
