' Edits which requirements are linked to a selected field (docFTVRSchedaARCampoRow). It shows a
' requirement tree with check boxes beside a read-only detail editor. The host sets ReferenceForm,
' which pulls the dataset and the VR1 document from the tool window's ExtraParameters; changing
' SelectedRow, the dataset or VR1 clears IsControlRefreshed, and OnRefreshControl then rebuilds or
' redraws the tree. Check states are read on demand from relARCampoRequisito rows. A click on a
' box goes through OnSelectAndUnSelect, which asks the reference window's SelectRequisito or
' UnSelectRequisito command to apply the change and, on success, refreshes the tree.
' OnEnableControl decides whether clicks are accepted, and a filter drop-down narrows the tree by
' thematic group and by the applicability and conformity of each requirement's first card.
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Core.UI.Tree.Events
Imports Jallavik.Macchine.Core.UI.Tree.Nodes
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Datasets.cemfuDataSet
Imports Jallavik.Macchine.Core.UI.Tree
Imports Jallavik.Macchine.Forms.UI.Bars
Imports Jallavik.Macchine.Forms.UI.Trees
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.SplitContainerExtender
Imports Jallavik.Framework.UI.Enums
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Macchine.Forms.My.Resources
Imports Jallavik.Framework.ObjectListViewExtension

Namespace UI.Controls


  Partial Public Class ucCampoREQEditingControl
    Implements IWinManagerToolWindowEditingControl
    Implements IWinManagerReferenceSelection(Of docFTVRSchedaARCampoRow)


#Region "Properties"
    Public Property SelectedRow() As docFTVRSchedaARCampoRow Implements IWinManagerReferenceSelection(Of docFTVRSchedaARCampoRow).SelectedRow
      Get
        Return Me.rowSelectedARCampo
      End Get
      Set(ByVal value As docFTVRSchedaARCampoRow)
        ' Rows are compared by reference, so assigning the same row again neither marks the
        ' control stale nor raises SelectedARCampoChanged.
        If Not Me.rowSelectedARCampo Is value Then
          Me.rowSelectedARCampo = value
          Me.IsControlRefreshed = False

          Me.OnSelectedARCampoChanged(Me.rowSelectedARCampo)  '<-- Fire event
        End If
      End Set
    End Property
    Private rowSelectedARCampo As docFTVRSchedaARCampoRow
    ''' <summary>
    ''' Unlike the other setters, a new VR1 also clears boIsVR1Refreshed, so the next
    ''' OnRefreshControl rebuilds the tree from its root instead of just redrawing it.
    ''' </summary>
    Public Property SelectedVR1() As docFTVRRow
      Get
        Return Me.rowSelectedVR1
      End Get
      Protected Set(ByVal value As docFTVRRow)
        If Not Me.rowSelectedVR1 Is value Then
          Me.rowSelectedVR1 = value
          Me.IsControlRefreshed = False

          Me.boIsVR1Refreshed = False
        End If
      End Set
    End Property

    Private rowSelectedVR1 As docFTVRRow
    ''' <summary>
    ''' Stays False until OnRefreshControl has loaded the tree for the current SelectedVR1; only the
    ''' SelectedVR1 setter sets it back to False.
    ''' </summary>
    Private boIsVR1Refreshed As Boolean
    ''' <summary>
    ''' Restituisce o imposta il dataset di riferimento
    ''' </summary>
    Public Property DataSourceReference() As DataSet
      Get
        Return Me.dsDataSourceReference
      End Get
      Protected Set(ByVal value As DataSet)
        If Not Me.dsDataSourceReference Is value Then
          Me.dsDataSourceReference = value
          Me.IsControlRefreshed = False
        End If
      End Set
    End Property
    Private dsDataSourceReference As DataSet

#Region "IWinManagerReferenceSelection"

#Region "SelectedRequisito"
    Public Property SelectedRequisito() As RequisitoRow
      Get
        Return Me.rowSelectedRequisito
      End Get
      Protected Set(ByVal value As RequisitoRow)
        ' Nothing always re-renders the empty detail panel, even when no requirement was selected
        ' before; a different non-null row also re-renders it, while the same row is ignored.
        If value Is Nothing Then
          Me.rowSelectedRequisito = Nothing

          Me.proViewRequisito(Me.rowSelectedRequisito)
        ElseIf Not Me.rowSelectedRequisito Is value Then
          Me.rowSelectedRequisito = value

          Me.proViewRequisito(Me.rowSelectedRequisito)
        End If
      End Set
    End Property
    Private rowSelectedRequisito As RequisitoRow
#End Region

#Region "SelectedCard"
    Public Property SelectedCard() As docFTVRSchedaRow
      Get
        Return Me.rowSelectedCard
      End Get
      Protected Set(ByVal value As docFTVRSchedaRow)
        ' Same rule as SelectedRequisito: Nothing always refreshes the icon and the same card is
        ' skipped, so the editor icon follows the card only through this setter.
        If value Is Nothing Then
          Me.rowSelectedCard = Nothing

          Me.proViewScheda(Me.rowSelectedCard)
        ElseIf Not Me.rowSelectedCard Is value Then
          Me.rowSelectedCard = value

          Me.proViewScheda(Me.rowSelectedCard)
        End If
      End Set
    End Property
    Private rowSelectedCard As docFTVRSchedaRow
#End Region

#End Region

    ''' <summary>
    ''' Indica se il campo selezionato è modificabile
    ''' </summary>
    Public ReadOnly Property IsEnabled() As Boolean
      Get
        ' The field is editable only when one is selected, its Stato is not null and Stato starts
        ' with "RW"; e.g. "RW1" enables, while "RO" or a null Stato disables.
        Return Not Me.SelectedRow Is Nothing AndAlso _
               Not Me.SelectedRow.IsStatoNull AndAlso _
               Me.SelectedRow.Stato.StartsWith("RW")
      End Get
    End Property

#End Region

#Region "Private methods"

#Region "IWinManagerReferenceSelection"

#Region "Seleziona/Deseleziona"

    ''' <summary>
    ''' Runs the reference window's SelectRequisito command (boSelect True) or UnSelectRequisito
    ''' command once per RequisitoRow in lisSelection, passing SelectedRow as sender. Returns True
    ''' when at least one row was accepted. An empty list, a missing reference window, a missing
    ''' command or an exception returns False, and exceptions are logged.
    ''' </summary>
    Protected Overridable Function OnSelectAndUnSelect( _
        ByVal lisSelection As System.Collections.IList, ByVal boSelect As Boolean) _
    As Boolean

      Dim boResult As Boolean = False
      Try
        ' Ottiene la ent tools multi reference (es., ucCampiStruttura)
        Dim uRef As IWinManagerReferenceWindow = Nothing

        ' The reference window is either ReferenceForm itself or, for a tool window, its current
        ' master content when that implements IWinManagerReferenceWindow; in any other case uRef
        ' stays Nothing and nothing is done.
        If Not Me.ReferenceForm Is Nothing Then
          If TypeOf (Me.ReferenceForm) Is IWinManagerReferenceWindow Then
            uRef = CType(Me.ReferenceForm, IWinManagerReferenceWindow)

          ElseIf TypeOf (Me.ReferenceForm) Is IWinManagerToolWindow Then
            Dim uTool As IWinManagerToolWindow = CType(Me.ReferenceForm, IWinManagerToolWindow)

            If Not uTool.CurrentMasterContent Is Nothing AndAlso _
               TypeOf (uTool.CurrentMasterContent) Is IWinManagerReferenceWindow Then

              uRef = CType(uTool.CurrentMasterContent, IWinManagerReferenceWindow)

            End If
          End If
        End If

        ' Se editor selezione riferimento disponibile
        If Not lisSelection Is Nothing AndAlso _
           lisSelection.Count > 0 AndAlso _
           Not uRef Is Nothing Then

          ' Imposta default per comando SelectRequisito/UnSelectRequisito
          Dim evtSelectUnselectRequisito As EventHandler(Of EventArgs) = uRef.CommandDelegate(If(boSelect, "SelectRequisito", "UnSelectRequisito"))

          ' CommandDelegate can yield Nothing when the window has no such command; the selection
          ' is then left untouched and the result stays False.
          If evtSelectUnselectRequisito IsNot Nothing Then
            Dim intAdded As Integer = 0
            ' Elabora la selezione
            Using New clWaitCursor
              ' Entries that are Nothing or not a RequisitoRow are skipped and not counted.
              For Each objSelection As Object In lisSelection
                If Not objSelection Is Nothing AndAlso _
                   TypeOf (objSelection) Is RequisitoRow Then

                  Dim rowRequisito As RequisitoRow = CType(objSelection, RequisitoRow)
                  ' Cancel is preset to True before the command runs, so the command must clear it
                  ' to confirm; a handler that does nothing counts as a refusal.
                  Dim e As New CancelEventArgs(Of RequisitoRow)(rowRequisito)

                  ' Annulla evento richiesta conferma seleziona/deseleziona requisito
                  e.Cancel = True

                  ' Richiede conferma seleziona/deseleziona requisito
                  evtSelectUnselectRequisito(Me.SelectedRow, e)

                  ' The first refusal stops the loop, but rows accepted before it stay applied and
                  ' still count. With three rows where the second is refused, intAdded is 1 and
                  ' the result is True.
                  If e.Cancel Then
                    ' Annullato ...
                    Exit For
                  Else
                    intAdded += 1
                  End If
                End If
              Next
            End Using
            boResult = (intAdded > 0)
          End If
        End If

      Catch ex As Exception
        boResult = False
        BaseApp.Current.GlobalLogger.Append(ex)

      Finally
        ' Only a successful change marks the control stale; the caller decides when to call
        ' OnRefreshControl.
        If boResult Then
          ' Indica la necessità di aggiornamento controllo da parte di OnRefreshControl
          Me.IsControlRefreshed = False
        End If
      End Try
      Return boResult
    End Function

    ''' <summary>
    ''' Toggles the link between SelectedRow and the requirement behind a tree node. No
    ''' relARCampoRequisito row for the pair of GUIDs means select; an existing row means unselect.
    ''' A node that is not a NodeOrderedRequisito, has no current row, or arrives with no field
    ''' selected gives False.
    ''' </summary>
    Protected Overridable Function OnSelectAndUnSelect( _
        ByVal nNode As BaseNode) _
    As Boolean

      Dim boResult As Boolean = False
      Try
        If Not Me.SelectedRow Is Nothing AndAlso _
           Not nNode Is Nothing AndAlso _
           TypeOf (nNode) Is NodeOrderedRequisito Then

          Dim rowRequisito As RequisitoRow = CType(nNode.CurrentRow, RequisitoRow)

          ' The lookup uses the same key pair (field GUID, requirement GUID) that
          ' tvStruttura_CheckStateGetting uses to draw the box, so the toggle always goes opposite
          ' to the displayed state.
          If Not rowRequisito Is Nothing Then
            ' Se esistono campi esistenti è da cancellare
            Dim boSelect As Boolean = _
             CType(Me.DataSourceReference, cemfuDataSet).relARCampoRequisito.FindByGUIDP_ARCampoGUID_Requisito(Me.SelectedRow.GUID, _
                                                                                                               rowRequisito.GUID) Is Nothing
            ' Lista da gestire
            Dim roRequisiti As New List(Of RequisitoRow) From {rowRequisito}

            ' Delegates to the list overload with a one-element list, so the
            ' confirm-by-clearing-Cancel rule applies here as well.
            boResult = Me.OnSelectAndUnSelect(roRequisiti, boSelect)
          End If
        End If

      Catch ex As Exception
        boResult = False
        BaseApp.Current.GlobalLogger.Append(ex)

      Finally
        If boResult Then
          ' Indica la necessità di aggiornamento controllo da parte di OnRefreshControl
          Me.IsControlRefreshed = False
        End If
      End Try
      Return boResult
    End Function

#End Region

#Region "Proprietà del nodo"
    ''' <summary>
    ''' Visualizza una nuova node selezionata (NodeOrederred)
    ''' </summary>
    Protected Overridable Sub proViewNode(ByVal nSelectedNode As NodeOrderedRequisito)
      ' Visualizza le proprietà di base dell'allegato selezionato
      Me.SelectedRequisito = If(nSelectedNode Is Nothing, Nothing, CType(nSelectedNode.CurrentRow, RequisitoRow))
    End Sub
#End Region

#Region "Pannello Pericoli/Requisiti del documento"
    ''' <summary>
    ''' Fills the shared editor with the requirement's text and card label, then chooses what the
    ''' detail panel shows. A null Tipo counts as "CAP", and chapters show no editor. For other
    ''' types the editor is shown and SelectedCard becomes the first linked card, or Nothing when
    ''' there is none; that setter drives the state icon through proViewScheda.
    ''' </summary>
    Protected Overridable Sub proViewRequisito(ByVal rowRequisito As RequisitoRow)
      If rowRequisito Is Nothing Then
        ' Svuota dettaglio
        Me.cMainSplitExtender.DetailPanel.InnerControl = Nothing
        Me.cMainSplitExtender.DetailPanel.EmptyMessage = BaseApp.GetString("Nessun requisito selezionato")

      Else
        ' Aggiorna dettaglio
        Dim strTipo As String = If(rowRequisito.IsTipoNull, "CAP", rowRequisito.Tipo)

        ' Testo del requisito
        Me.uEditorRequisitoDS.Testo = If(rowRequisito.IsDSNull, String.Empty, rowRequisito.DS)

        ' Scheda del requisito
        Me.uEditorRequisitoDS.Scheda = If(rowRequisito.IsSchedaNull, String.Empty, BaseApp.GetStringFormat("Scheda: {0}", rowRequisito.Scheda.ToString))

        If strTipo = "CAP" Then
          ' Capitolo selezionato (niente da vedere)
          Me.cMainSplitExtender.DetailPanel.InnerControl = Nothing

        Else
          ' Check se esiste una scheda modificata
          Dim arrCards As docFTVRSchedaRow() = Me.proLoadRequisitoSchede(rowRequisito)

          ' Mostra editor
          Me.cMainSplitExtender.DetailPanel.InnerControl = Me.uEditorRequisitoDS

          ' Ottine la scheda del requisito selezionato ...
          If Not arrCards Is Nothing AndAlso arrCards.Length > 0 Then
            ' Selezione prima scheda trovata
            Me.SelectedCard = arrCards.First

          Else
            ' With no linked card, SelectedCard Nothing leads proViewScheda to the not-applicable
            ' icon ReqApp000.
            Me.SelectedCard = Nothing

          End If
        End If
      End If
    End Sub
    ''' <summary>
    ''' Maps the card's Applicabile and Conforme bytes to the editor icon. Applicabile 1 chooses by
    ''' Conforme (1, 255, or anything else), Applicabile 255 gives the unknown icon, and every other
    ''' value gives the not-applicable icon. The same codes reappear as filter keys in
    ''' tvStruttura_NodesFilter.
    ''' </summary>
    Protected Sub proViewScheda(ByVal rowScheda As docFTVRSchedaRow)
      ' With no card the Nothing here becomes Byte 0, as does a null Applicabile, so both fall
      ' into Case Else.
      Dim boApplicabile As Byte = If(rowScheda Is Nothing, Nothing, If(rowScheda.IsApplicabileNull, 0, rowScheda.Applicabile))
      Select Case boApplicabile
        Case 1
          ' Conforme is read only for applicable cards and null maps to 0; e.g. Applicabile 1 with
          ' a null Conforme shows ReqCon000.
          Dim boConforme As Byte = If(rowScheda Is Nothing, Nothing, If(rowScheda.IsConformeNull, 0, rowScheda.Conforme))
          ' Conforme
          Select Case boConforme
            Case 1
              Me.uEditorRequisitoDS.Icona = CType(absIconManager.Current.GetSingleResourceImage("ReqCon001", enIconSize.Size24x24), Image)

            Case 255
              Me.uEditorRequisitoDS.Icona = CType(absIconManager.Current.GetSingleResourceImage("ReqCon255", enIconSize.Size24x24), Image)

            Case Else
              Me.uEditorRequisitoDS.Icona = CType(absIconManager.Current.GetSingleResourceImage("ReqCon000", enIconSize.Size24x24), Image)
          End Select

        Case 255
          ' Sconosciuto
          Me.uEditorRequisitoDS.Icona = CType(absIconManager.Current.GetSingleResourceImage("ReqApp255", enIconSize.Size24x24), Image)

        Case Else
          ' Non applicabile
          Me.uEditorRequisitoDS.Icona = CType(absIconManager.Current.GetSingleResourceImage("ReqApp000", enIconSize.Size24x24), Image)
      End Select
    End Sub
    ''' <summary>
    ''' Collects the parent card of each scheda-requisito link of the requirement, in the order the
    ''' links are returned, and skips links without a card. Returns Nothing rather than an empty
    ''' array when there are no links or no cards, and also when an exception occurs. Callers only
    ''' use the first element.
    ''' </summary>
    Protected Function proLoadRequisitoSchede(ByVal rowRequisito As RequisitoRow) As docFTVRSchedaRow()
      Dim arrResult As docFTVRSchedaRow() = Nothing
      Try
        ' Legge collegamento del requisto con le schede
        Dim arrLinks As relVRSchedaRequisitoRow() = rowRequisito.GetrelVRSchedaRequisitoRows
        If Not arrLinks Is Nothing AndAlso arrLinks.Length > 0 Then
          ' Crea lista di risultati
          Dim lisResults As List(Of docFTVRSchedaRow) = Nothing

          ' Cicla sui collegamenti scheda-requisito
          For Each lnkCardReq As relVRSchedaRequisitoRow In arrLinks
            Dim rowScheda = lnkCardReq.docFTVRSchedaRow
            If Not rowScheda Is Nothing Then
              If lisResults Is Nothing Then
                lisResults = New List(Of docFTVRSchedaRow) From {rowScheda}

              Else
                lisResults.Add(rowScheda)
              End If
            End If
          Next

          arrResult = If(lisResults Is Nothing, Nothing, lisResults.ToArray)
        End If

      Catch ex As Exception
        arrResult = Nothing
      End Try
      Return arrResult
    End Function

    ''' <summary>
    ''' A box is checked exactly when a relARCampoRequisito row exists for the selected field and
    ''' the node GUID. Without a field or a cemfuDataSet the check box is LockedUncheckedImplicitNoSelectable.
    ''' </summary>
    Private Sub tvStruttura_CheckStateGetting(ByVal sender As Object, ByVal e As BaseTreeModelDataCheckStateCancelEventArgs)
      If Not Me.SelectedRow Is Nothing AndAlso _
         Not Me.DataSourceReference Is Nothing AndAlso _
         TypeOf (Me.DataSourceReference) Is cemfuDataSet Then
        Dim rowExists As relARCampoRequisitoRow = CType(Me.DataSourceReference, cemfuDataSet).relARCampoRequisito.FindByGUIDP_ARCampoGUID_Requisito(Me.SelectedRow.GUID, e.Node.GUID)

        e.CheckStateEnableDisable = If(rowExists Is Nothing, enEnableDisableCheckState.UncheckedExplicit, enEnableDisableCheckState.CheckedExplicit)

      Else
        e.CheckStateEnableDisable = enEnableDisableCheckState.LockedUncheckedImplicitNoSelectable

      End If
    End Sub

    ''' <summary>
    ''' Attached only while OnEnableControl allows editing. On success the tree is refreshed, so the
    ''' new state is re-read through CheckStateGetting. On failure the click is cancelled, the box
    ''' keeps its state, and pending EventMan messages are displayed.
    ''' </summary>
    Private Sub tvStruttura_CheckStatePutting(ByVal sender As Object, ByVal e As BaseTreeModelDataCheckStateCancelEventArgs)
      If Me.OnSelectAndUnSelect(e.Node) Then
        ' Note: OnSelectAndUnSelect imposta IsControlRefreshed = False
        Me.OnRefreshControl()

      Else
        ' Annulla selezione
        e.Cancel = True
        'Display risultati
        BaseApp.Current.EventMan.Display()

      End If
    End Sub
#End Region

#End Region

#Region "Barra di navigazione"
    ''' <summary>
    ''' Handles only commands whose name starts with "mnuFilter"; any other command is handed back
    ''' by resetting e.Managed to False, so another handler can process it. For a filter command,
    ''' e.Value is the key toggled in lisNodeFilter.
    ''' </summary>
    Private Sub bars_ExecuteUICommand(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs)
      If Not e.Managed Then
        Dim intDefaultRowLimit As Integer = 1
        Dim boHandled As Boolean = False
        e.Managed = True

        ' Comandi di filtro
        If e.Name.StartsWith("mnuFilter") Then
          ' Imposta processing filtro nodi
          RemoveHandler Me.tvStruttura.NodesFilter, AddressOf Me.tvStruttura_NodesFilter

          ' Filtro in base di tipo documento
          If e.Name = "mnuFilterAll" Then
            ' Nessun filtro ...
            If Not Me.lisNodeFilter Is Nothing Then
              ' mnuFilterAll drops every filter. The list is set to Nothing rather than left
              ' empty, because Nothing is what turns filtering off.
              Me.lisNodeFilter.Clear()
              Me.lisNodeFilter = Nothing
            End If

          Else
            ' Istanza lista dei filtri
            If Me.lisNodeFilter Is Nothing Then
              ' Every other filter item toggles its key: it is added when absent and removed when
              ' present. E.g. with {"Con001"}, choosing Con001 again empties the list, which then
              ' becomes Nothing, and the tree shows every node.
              Me.lisNodeFilter = New List(Of String) From {CType(e.Value, String)}

            ElseIf Me.lisNodeFilter.Contains(CType(e.Value, String)) Then
              Me.lisNodeFilter.Remove(CType(e.Value, String))

            Else
              Me.lisNodeFilter.Add(CType(e.Value, String))

            End If

            If Me.lisNodeFilter.Count = 0 Then
              Me.lisNodeFilter = Nothing
            End If
          End If

          ' Imposta processing filtro nodi
          If Not Me.lisNodeFilter Is Nothing Then
            ' The handler was removed above and is added back only for a non-empty list, so it is
            ' never attached twice and is absent while no filter is active.
            AddHandler Me.tvStruttura.NodesFilter, AddressOf Me.tvStruttura_NodesFilter
          End If

          boHandled = True

        Else
          e.Managed = False
        End If

        ' Icona oppure caricamento necessario
        If intDefaultRowLimit = 0 Then
          ' Display risultati query
          BaseApp.Current.EventMan.Display()
          ' Cancel selezione
          e.Cancel = True
          Exit Sub
        End If

        ' Aggiorna se gestito
        If boHandled Then
          ' Reloading makes the tree run NodesFilter again over every row with the new list.
          Me.tvStruttura.ReloadTree()
        End If

        ' Aggiorna stato
        e.Cancel = False
      End If
    End Sub

    ''' <summary>
    ''' A menu item whose Tag starts with "RESS" is shown only if RequisitoGruppoView has at least
    ''' one row with that GruppoTematico; other items are left as they are. Single quotes are
    ''' doubled because DataTable.Select parses the string as an expression; e.g. Tag "RESS 2.1"
    ''' gives the filter GruppoTematico = 'RESS 2.1'.
    ''' </summary>
    Private Sub cmd_Refreshing(ByVal sender As Object, ByVal args As EventArgs(Of ToolStripItem))
      If Not args.Value Is Nothing AndAlso TypeOf (args.Value) Is ToolStripMenuItem AndAlso args.Value.Tag.ToString.StartsWith("RESS") Then
        Dim vgRows As RequisitoGruppoViewRow() = CType(Me.DataSourceReference, cemfuDataSet).RequisitoGruppoView.Select(String.Format(" GruppoTematico = '{0}' ", args.Value.Tag.ToString.Replace("'", "''")))
        If Not vgRows Is Nothing AndAlso vgRows.Length > 0 Then
          args.Value.Visible = True

        Else
          args.Value.Visible = False

        End If
      End If
    End Sub

#End Region

#Region "Treeview che visualizza la struttura del documento"
    Private Sub tvStruttura_SelectionChange(ByVal sender As Object, ByVal e As System.EventArgs)
      ' The detail panel follows every selection change; when no node is selected,
      ' SelectedRequisito becomes Nothing and the detail panel is cleared.
      Me.proViewNode(CType(Me.tvStruttura.SelectedNode, NodeOrderedRequisito))
    End Sub

#End Region

#End Region

#Region "Requisiti referenziati"

    ''' <summary>
    ''' Holds the active keys from the filter menu: RESS group keys and the state keys App000,
    ''' App255, Con000, Con001 and Con255. Nothing means no filter and no NodesFilter handler
    ''' attached.
    ''' </summary>
    Private lisNodeFilter As List(Of String) = Nothing

    ''' <summary>
    ''' Filtra i nodi della struttura
    ''' </summary>
    ''' <param name="sender">Mittente dell'evento</param>
    ''' <param name="e">Evento con i dati del nodo</param>
    Private Sub tvStruttura_NodesFilter(ByVal sender As Object, ByVal e As Framework.CancelEventArgs(Of DataRow))
      ' Only RequisitoRow values are filtered; other rows leave e.Cancel unchanged. Setting
      ' e.Cancel to True hides the node.
      If Not lisNodeFilter Is Nothing AndAlso Not e.Value Is Nothing AndAlso TypeOf (e.Value) Is cemfuDataSet.RequisitoRow Then
        Dim rowFilter As cemfuDataSet.RequisitoRow = CType(e.Value, cemfuDataSet.RequisitoRow)
        Dim strTipo As String = If(rowFilter.IsTipoNull, String.Empty, rowFilter.Tipo)
        Dim strRESS As String = If(rowFilter.IsGruppoTematicoNull, String.Empty, rowFilter.GruppoTematico)
        Dim boNodeCancel As Boolean = False

        ' Check match Filtro RESS
        For Each strFilter In lisNodeFilter
          If strFilter.StartsWith("RESS") Then
            If strRESS.Contains(strFilter) Then
              boNodeCancel = False
              Exit For

            Else
              If strFilter.StartsWith("RESS 2.") AndAlso strRESS = "RESS 2" Then
                boNodeCancel = False
                Exit For
              End If

              boNodeCancel = True
            End If
          End If
        Next

        ' State pass, skipped for chapters (Tipo "CAP") and for nodes already hidden by the RESS
        ' pass, so chapters are filtered by group only. The first card's Applicabile and Conforme
        ' are compared with each state key; both default to 0, and Conforme is read only when
        ' Applicabile is 1. The first matching key keeps the node; if no state key matches, the
        ' last one evaluated hides it. RESS keys have no Case here and change nothing.
        If Not boNodeCancel AndAlso strTipo <> "CAP" Then
          ' Check se esiste una scheda modificata
          Dim arrCards As docFTVRSchedaRow() = Me.proLoadRequisitoSchede(rowFilter)

          Dim boApplicabile As Byte = 0 ' Non applicabile
          Dim boConforme As Byte = 0 ' Non conforme
          If Not arrCards Is Nothing AndAlso arrCards.Length > 0 Then
            ' Ottine la scheda del requisito selezionato ...
            boApplicabile = If(arrCards(0).IsApplicabileNull, 0, arrCards(0).Applicabile)
            If boApplicabile = 1 Then
              ' Conformità disponibile sse applicabile
              boConforme = If(arrCards(0).IsConformeNull, 0, arrCards(0).Conforme)
            End If
          End If

          ' Su struttura ad albero
          For Each strFilter In lisNodeFilter
            Select Case strFilter
              Case "App000"
                If boApplicabile = 0 Then
                  boNodeCancel = False
                  Exit For

                Else
                  boNodeCancel = True
                End If

              Case "Con000"
                If boApplicabile = 1 AndAlso boConforme = 0 Then
                  boNodeCancel = False
                  Exit For

                Else
                  boNodeCancel = True
                End If

              Case "Con001"
                If boApplicabile = 1 AndAlso boConforme = 1 Then
                  boNodeCancel = False
                  Exit For

                Else
                  boNodeCancel = True
                End If

              Case "Con255"
                If boApplicabile = 1 AndAlso boConforme = 255 Then
                  boNodeCancel = False
                  Exit For

                Else
                  boNodeCancel = True
                End If

              Case "App255"
                If boApplicabile = 255 Then
                  boNodeCancel = False
                  Exit For

                Else
                  boNodeCancel = True
                End If
            End Select
          Next
        End If

        ' E.g. keys {"RESS 2.1", "Con001"} and a node in group "RESS 2" whose first card has
        ' Applicabile 1 and Conforme 0. The RESS pass keeps the node through the "RESS 2." rule,
        ' then Con001 does not match, so the node is hidden.
        e.Cancel = boNodeCancel
      End If
    End Sub

    ''' <summary>
    ''' Costruttore
    ''' </summary>
    Public Sub New()
      ' Inizializza componenti visuali
      InitializeComponent()

      ' Aggiunge componenti solo in esecuzione
      If Not BaseApp.DesignMode Then
        ' Aggiunge componenti dinamicamente
        InitializeMoreComponent()
      End If
    End Sub

    ''' <summary>
    ''' Inizializza ulteriori componenti dinamicamente
    ''' </summary>
    Private Function InitializeMoreComponent() As Boolean
      ' Returns True when every dynamic part was created. On an exception the error is logged and
      ' False is returned; layout is resumed in Finally either way.
      Dim intResultCode As Boolean = False

      ' Leasva conrollo Layout
      Me.SuspendLayout()

      Try
        ' Creazione dinamica componenti

        ' Crea comando filtro struttura
        Me.buFiltroStruttura = New ToolStripDropDownButton With {.ToolTipText = BaseApp.GetString("Consente di filtrare la struttura ad albero"), _
                                                                 .Text = BaseApp.GetString("Filtro"), _
                                                                 .DropDownDirection = ToolStripDropDownDirection.BelowLeft, _
                                                                 .Alignment = ToolStripItemAlignment.Right, _
                                                                 .Overflow = ToolStripItemOverflow.Never, _
                                                                 .Image = Resources.tbrFilters16, _
                                                                 .Name = "buFiltroStruttura", _
                                                                 .Tag = "VR1.DOC.FILTER"}
        ' Barra struttura documento referenziabile
        Me.barStruttura = New barGenericTreeStructureEditToolStrip(New ToolStripItem() {Me.buFiltroStruttura})

        ' Nasconte comandi
        Me.barStruttura.CommandVisible(enGenericTreeStructureEditCommandTypes.Add) = False
        Me.barStruttura.CommandVisible(enGenericTreeStructureEditCommandTypes.Tool) = False
        Me.barStruttura.CommandVisible(enGenericTreeStructureEditCommandTypes.Edit) = False
        ' Filter items of the drop-down reach bars_ExecuteUICommand, and RefreshingCommand lets
        ' cmd_Refreshing set the visibility of the RESS items.
        AddHandler Me.barStruttura.ExecuteUICommand, AddressOf Me.bars_ExecuteUICommand

        ' Processing aggiornamento comandi
        AddHandler Me.barStruttura.RefreshingCommand, AddressOf Me.cmd_Refreshing

        ' Creazione dinamica struttura editing
        Me.tvStruttura = New ucBaseDocFTVRTreeView With {.ColumnCheckDataPropertyName = "CheckStatePericolo", _
                                                         .ColumnMoreDataPropertyName = "Pericoli", _
                                                         .ColumnFirstHeader = BaseApp.GetString("Requisiti"), _
                                                         .ColumnSecondHeader = BaseApp.GetString("Pericoli")}
        ' IconStateScheda is the default state column; OnRefreshControl switches it to IconState
        ' when the field is tied to a Norma, and back again otherwise.
        Me.tvStruttura.colStateIco.DataPropertyName = "IconStateScheda"
        ' CheckStatePutting is not wired here. OnEnableControl attaches it only when the field is
        ' editable, and it may switch the access type to read-only.
        Me.tvStruttura.AccessType = enTipoAccesso.WriteOnlyAccess

        ' Seleziona nodo del tree da visualizzare le proprietà
        AddHandler Me.tvStruttura.SelectionChanged, AddressOf Me.tvStruttura_SelectionChange

        ' Gestione e personalizzazione check-seleziona requisito
        AddHandler Me.tvStruttura.CheckStateGetting, AddressOf Me.tvStruttura_CheckStateGetting

        ' Dialog creato dinamicamente
        Me.uEditorRequisitoDS = New ucSchedaDescrizioneEditor With {.Name = "uEditorRequisitoDS", _
                                                                    .EnableControls = False}
        ' The bar and the tree fill the main panel of panMain. The detail panel starts empty with
        ' the same message proViewRequisito shows when nothing is selected, and the editor,
        ' created with EnableControls False, enters it only through proViewRequisito.
        Me.cMainSplitExtender = New clSplitContainerExtender(Me.panMain)
        Me.cMainSplitExtender.MainPanel.Bars(DockStyle.Top).Add(Me.barStruttura)
        Me.cMainSplitExtender.MainPanel.InnerControl = Me.tvStruttura

        ' Vuoto se null ...
        Me.cMainSplitExtender.DetailPanel.InnerControl = Nothing
        Me.cMainSplitExtender.DetailPanel.EmptyMessage = BaseApp.GetString("Nessun requisito selezionato")

        ' Imposta il default font sul controllo
        BaseApp.FixDefaultFont(Me.Controls)

        ' Imposta codice di risultato corretto
        intResultCode = True

      Catch ex As Exception
        intResultCode = False
        BaseApp.Current.GlobalLogger.Append(ex)

      Finally
        ' Riprende il controllo dif ormattazione
        Me.ResumeLayout(False)
        Me.PerformLayout()
      End Try

      Return intResultCode
    End Function

    ''' <summary>
    ''' Barra di navigazione della struttura ad albero
    ''' </summary>
    Friend barStruttura As barGenericTreeStructureEditToolStrip

    ''' <summary>
    ''' Filtro struttura documento
    ''' </summary>
    Friend buFiltroStruttura As ToolStripDropDownButton

    ''' <summary>
    ''' Vista della struttura del documento
    ''' </summary>
    Friend tvStruttura As ucBaseDocFTVRTreeView

    ''' <summary>
    ''' Dialog di editing requisito da allegare
    ''' </summary>
    Friend uEditorRequisitoDS As ucSchedaDescrizioneEditor

    ''' <summary>
    ''' Manager: contiene il tree e il precedente controllo
    ''' </summary>
    Friend cMainSplitExtender As clSplitContainerExtender

#End Region

#Region "IWinManagerReferenceSelection"

#Region "IWinManagerToolWindowEditingControl"

    ''' <summary>
    ''' Segnala la modifica del campo selezionato
    ''' </summary>
    Public Custom Event SelectedARCampoChanged As EventHandler(Of EventArgs(Of docFTVRSchedaARCampoRow)) Implements IWinManagerReferenceSelection(Of docFTVRSchedaARCampoRow).SelectedRowChanged
      AddHandler(ByVal value As EventHandler(Of EventArgs(Of docFTVRSchedaARCampoRow)))
        ' Handlers are kept in the control's Events list under the key "SelectedARCampoChanged"
        ' and combined by hand; when no delegate is stored yet, the first handler is simply added
        ' under that key.
        Dim evt As EventHandler(Of EventArgs(Of docFTVRSchedaARCampoRow)) = CType(Me.Events("SelectedARCampoChanged"), EventHandler(Of EventArgs(Of docFTVRSchedaARCampoRow)))
        If evt Is Nothing Then
          Me.Events.AddHandler("SelectedARCampoChanged", value)
        Else
          Me.Events("SelectedARCampoChanged") = CType([Delegate].Combine(evt, value), EventHandler(Of EventArgs(Of docFTVRSchedaARCampoRow)))
        End If
      End AddHandler

      RemoveHandler(ByVal value As EventHandler(Of EventArgs(Of docFTVRSchedaARCampoRow)))
        Dim evt As EventHandler(Of EventArgs(Of docFTVRSchedaARCampoRow)) = CType(Me.Events("SelectedARCampoChanged"), EventHandler(Of EventArgs(Of docFTVRSchedaARCampoRow)))
        If evt Is Nothing Then
          Me.Events.RemoveHandler("SelectedARCampoChanged", value)
        Else
          Me.Events("SelectedARCampoChanged") = CType([Delegate].Remove(evt, value), EventHandler(Of EventArgs(Of docFTVRSchedaARCampoRow)))
        End If
      End RemoveHandler

      RaiseEvent(ByVal sender As Object, ByVal e As EventArgs(Of docFTVRSchedaARCampoRow))
        ' Raising does nothing when no handler is stored.
        Dim evt As EventHandler(Of EventArgs(Of docFTVRSchedaARCampoRow)) = CType(Me.Events("SelectedARCampoChanged"), EventHandler(Of EventArgs(Of docFTVRSchedaARCampoRow)))
        If evt IsNot Nothing Then
          evt.Invoke(sender, e)
        End If
      End RaiseEvent
    End Event

    ''' <summary>
    ''' Called by the SelectedRow setter after a real change; it skips building the arguments when
    ''' nobody is subscribed.
    ''' </summary>
    Protected Friend Overloads Sub OnSelectedARCampoChanged(ByVal row As docFTVRSchedaARCampoRow)
      If Not Me.Events("SelectedARCampoChanged") Is Nothing Then
        ' Nuova istanza argomenti evento
        Dim e As New EventArgs(Of docFTVRSchedaARCampoRow)(row)

        ' Elabora evento
        RaiseEvent SelectedARCampoChanged(Me, e)
      End If
    End Sub

    ''' <summary>
    ''' Restituisce o imposta il form che implementa il controllo
    ''' </summary>
    Public Property ReferenceForm() As System.Windows.Forms.Form Implements IWinManagerToolWindowEditingControl.ReferenceForm
      Get
        Return Me.frmReferenceForm
      End Get
      Set(ByVal value As System.Windows.Forms.Form)
        ' Assigning the same form again does not mark the control stale, but the block below still
        ' runs on every assignment.
        If Not Me.frmReferenceForm Is value Then
          Me.frmReferenceForm = value
          Me.IsControlRefreshed = False
        End If

        ' Verifica se sprcificato un tool window
        If Not Me.frmReferenceForm Is Nothing AndAlso _
           TypeOf (Me.frmReferenceForm) Is IWinManagerToolWindow Then
          Dim tool As IWinManagerToolWindow = CType(Me.frmReferenceForm, IWinManagerToolWindow)

          ' Both values are re-read from the tool window's ExtraParameters on every assignment.
          ' Their setters mark the control stale only when the referenced objects change, and a
          ' new VR1 also forces a full tree rebuild.
          Me.DataSourceReference = CType(tool.ExtraParameters("DataSource"), DataSet)
          Me.SelectedVR1 = CType(tool.ExtraParameters("SelectedVR1"), docFTVRRow)
        End If
      End Set
    End Property
    Private frmReferenceForm As System.Windows.Forms.Form

#End Region

#Region "RefreshControl"
    ''' <summary>
    ''' Restituisce e imposta lo stato di inizializzazione dati contenuti all'interno del controllo
    ''' </summary>
    Public Property IsControlRefreshed() As Boolean Implements IWinManagerToolWindowEditingControl.IsControlRefreshed
      Get
        ' Setters and successful selection changes set this to False to signal that
        ' OnRefreshControl is needed.
        Return Me.boControlRefreshed
      End Get
      Protected Set(ByVal value As Boolean)
        Me.boControlRefreshed = value
      End Set
    End Property
    Private boControlRefreshed As Boolean
#End Region

    ''' <summary>
    ''' Abilita/Disabilita i gruppi
    ''' </summary>
    Public Function OnEnableControl(ByVal boEnabled As Boolean) As Boolean Implements IWinManagerToolWindowEditingControl.OnEnableControl
      ' Removing the handler first keeps repeated calls from attaching it more than once.
      RemoveHandler Me.tvStruttura.CheckStatePutting, AddressOf Me.tvStruttura_CheckStatePutting
      ' A request to enable is lowered to IsEnabled, while a request to disable is always
      ' honoured. E.g. boEnabled True with Stato "RO" returns False: the tree becomes read-only
      ' and check-box clicks never reach OnSelectAndUnSelect.
      If boEnabled Then
        boEnabled = Me.IsEnabled
      End If

      If boEnabled Then
        Me.tvStruttura.AccessType = enTipoAccesso.WriteOnlyAccess
        AddHandler Me.tvStruttura.CheckStatePutting, AddressOf Me.tvStruttura_CheckStatePutting
      Else
        Me.tvStruttura.AccessType = enTipoAccesso.ReadOnlyAccess
      End If
      Return boEnabled
    End Function

    ''' <summary>
    ''' Rebuilds the tree only when VR1 has changed since the last rebuild. Otherwise ReloadTree()
    ''' redraws with the current root, re-reading check states and the filter, so a change of
    ''' SelectedRow alone only redraws. Returns False only when an exception was logged.
    ''' </summary>
    Public Function OnRefreshControl() As Boolean Implements IWinManagerToolWindowEditingControl.OnRefreshControl
      Dim boResult As Boolean = True

      Try
        ' Carica template se VR1 deve cambiare ...
        If Not Me.boIsVR1Refreshed Then
          ' Aggiorna ricerca documento VR referenziato per recupero struttura
          Dim rowNorma As NormaRow = Nothing
          ' The tree root is the first Norma linked to the selected field through relARCampoNorma,
          ' and links without a Norma are skipped. With no field or no such link, the root is the
          ' VR1 document itself.
          If Not Me.SelectedRow Is Nothing Then
            Dim links As relARCampoNormaRow() = Me.SelectedRow.GetrelARCampoNormaRows
            If Not links Is Nothing AndAlso links.Length > 0 Then
              For Each lnkNorm As relARCampoNormaRow In links
                If Not lnkNorm.NormaRow Is Nothing Then
                  rowNorma = lnkNorm.NormaRow
                  Exit For
                End If
              Next
            End If
          End If

          If rowNorma Is Nothing Then
            Me.tvStruttura.colStateIco.DataPropertyName = "IconStateScheda"
            ' Carica la struttura editabile nel treeview
            Me.tvStruttura.ReloadTree(Me.SelectedVR1)

          Else
            ' A Norma root uses the IconState column. The second column header takes the CI of the
            ' VR1's own Norma when it has one; otherwise the header keeps its current text.
            Me.tvStruttura.colStateIco.DataPropertyName = "IconState"
            If Not Me.SelectedVR1.NormaRow Is Nothing AndAlso Not Me.SelectedVR1.NormaRow.IsCINull Then
              Me.tvStruttura.ColumnSecondHeader = Me.SelectedVR1.NormaRow.CI
            End If

            ' Carica la struttura editabile nel treeview
            Me.tvStruttura.ReloadTree(rowNorma)
          End If

          ' After a rebuild the previously shown requirement may no longer be in the tree, so the
          ' detail panel is cleared.
          Me.SelectedRequisito = Nothing
          Me.boIsVR1Refreshed = True
        Else
          Me.tvStruttura.ReloadTree()
        End If

      Catch ex As Exception
        boResult = False
        BaseApp.Current.GlobalLogger.Append(ex)
      End Try
      Return boResult
    End Function

#End Region

  End Class

End Namespace
