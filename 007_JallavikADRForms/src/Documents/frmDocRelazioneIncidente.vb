' Hosts the editor for one incident report: a page tree in the main panel of a split container
' and, in the detail panel, the selected page's field panel or goods-row grid under a caption
' header. OnSync loads the report and its rows. The after-sync handler then reloads the tree and
' builds the report manager. Tree selection goes through priViewNode, which takes field panels
' from the Riquadri cache and the grid from the priGetPage cache. Toolbar commands go through
' ExecuteUICommand to OnExecuteRowCommand, which acts on whichever grid the detail panel holds.
' proInitControls must create the tree, header and split extender before Load, selection or
' commands use them.
Imports System.ComponentModel
Imports System.Data.Entity
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.FormManager.Forms
Imports Jallavik.Framework.UI.FormManager.Interfaces
Imports Jallavik.Framework.UI.List
Imports Jallavik.ADR.Core.UI.Page
Imports Jallavik.ADR.Core.UI.Grid
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.Reports

Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Entities.Main.Interfaces
Imports Jallavik.ADR.Datasets
Imports Jallavik.ADR.Core
Imports Jallavik.ADR.Core.UI
Imports Jallavik.ADR.Core.UI.Interfaces
Imports Jallavik.ADR.App
Imports Jallavik.Framework.UI.Data
Imports Jallavik.Framework.UI.SplitContainerExtender

Namespace Documents
  Partial Public Class frmDocRelazioneIncidente
    ''' <summary>
    ''' Holds the tree in its main panel and the active page in its detail panel. Row commands find
    ''' their target grid by reading DetailPanel.InnerControl, so the row grid must be the control
    ''' shown there.
    ''' </summary>
    Private cMainSplitExtender As clSplitContainerExtender

    Private boShowAgainTool As Boolean
    ''' <summary>
    ''' Created in proInitControls. Its SelectionChanged event drives priViewNode, and its
    ''' SelectedNode is passed to the selector tool when adding rows.
    ''' </summary>
    Private tvStruttura As UI.Tree.TreeView.ucBaseDocPageTreeView(Of DocRelazioneIncidente)

    ''' <summary>
    ''' Shows the selected page's text and icon above the detail panel and is hidden while no page
    ''' is shown; TitleControls also exposes it.
    ''' </summary>
    Private uHeaderPage As Framework.UI.ucHeaderPanel

    ''' <summary>
    ''' Set by the first successful PrintPreviewControl call and kept, so later calls only prepare
    ''' the report data again.
    ''' </summary>
    Private uPrw As Global.Jallavik.ADR.Reports.ucPreview

#Region "IGrdDocRelazionePageOperations(Of .DocRelazioneIncidenteRiga) Support"
    ''' <summary>
    ''' Dispatches row commands to the control in the detail panel when it implements
    ''' IGrdDocRelazionePageOperations. When a field panel or nothing is shown, Exit Try leaves bRet
    ''' True, so the command counts as done and the Finally block still raises OnIsModiChanged.
    ''' </summary>
    Protected Overridable Function OnExecuteRowCommand(sender As Object, ByVal e As Framework.UI.Menu.ExecuteUICommandCancelEventArgs) As Boolean
      Dim bRet As Boolean = True
      Try
        Dim oItemTop = Me.cMainSplitExtender.DetailPanel.InnerControl
        If oItemTop Is Nothing OrElse Not (TypeOf oItemTop Is IGrdDocRelazionePageOperations) Then Exit Try
        Dim oIGrdPageOper As IGrdDocRelazionePageOperations = DirectCast(oItemTop, IGrdDocRelazionePageOperations)
        ' tbrRowAdd adds nothing directly: it opens the selector tool on the selected tree node
        ' and leaves bRet True. If SelectorTool is Nothing, the call throws and the Catch below
        ' fails the command.
        Select Case e.Name
          Case "tbrRowAdd"
            Me.SelectorTool.ShowItem(Me.tvStruttura.SelectedNode)
          Case "tbrAddONU"
            ' The ONU path needs an ONURow in e.Value and a grid that raises CRUD events;
            ' otherwise tbrAddONU adds a plain empty row.
            If e.Value IsNot Nothing AndAlso TypeOf e.Value Is adrdataDataSet.ONURow AndAlso
              TypeOf oIGrdPageOper Is IDataCRUDEvents(Of DocRelazioneIncidenteRiga) Then
              Dim oIDataCRUD As IDataCRUDEvents(Of DocRelazioneIncidenteRiga) = DirectCast(oIGrdPageOper, IDataCRUDEvents(Of DocRelazioneIncidenteRiga))
              Dim onu As adrdataDataSet.ONURow = DirectCast(e.Value, adrdataDataSet.ONURow)

              ' Copies ID, ONU, Classe and GI from the captured ONU row into the new row, turning
              ' null database fields into Nothing. It does nothing when the new item was cancelled
              ' or is missing.
              Dim hNewONURow As EventHandler(Of CancelEventArgs(Of DocRelazioneIncidenteRiga)) =
                Sub(sender2 As Object, args As CancelEventArgs(Of DocRelazioneIncidenteRiga))
                  If Not (args.Cancel) AndAlso args.Value IsNot Nothing Then
                    args.Value.IDONU = CInt(onu.ID)
                    args.Value.ONU = onu.ONU
                    args.Value.Classe = If(onu.IsClasseNull, Nothing, onu.Classe)
                    args.Value.GI = If(onu.IsGINull, Nothing, onu.GI)
                  End If
                End Sub
              ' The handler lives only for this one NewRow call and is removed in Finally even if
              ' NewRow throws. This keeps rows added later by other means from being stamped with
              ' this ONU.
              AddHandler oIDataCRUD.eAfterNewItem, hNewONURow
              Try
                bRet = oIGrdPageOper.NewRow
              Finally
                RemoveHandler oIDataCRUD.eAfterNewItem, hNewONURow
              End Try
            Else
              bRet = oIGrdPageOper.NewRow
            End If
          Case "tbrRowDel"
            bRet = oIGrdPageOper.RemoveRow
          Case "tbrRowDefault"
            bRet = oIGrdPageOper.SetDefaultRows
          ' Unknown names are handed back as unmanaged while bRet stays True.
          Case Else
            e.Managed = False
        End Select
      Catch ex As Exception
        ' A thrown exception is queued on the event manager; returning False makes the caller
        ' cancel the command and display it.
        bRet = False
        Framework.App.BaseApp.Current.EventMan.Generate(ex)
      Finally
        ' Any True outcome, including an unrecognised name, notifies the form that it may be
        ' modified.
        If bRet Then Me.OnIsModiChanged()
      End Try
      Return bRet
    End Function

    ''' <summary>
    ''' Claims only names starting with "tbrRow" plus "tbrAddONU": for example "tbrRowDel" matches
    ''' the prefix, while "tbrAddONU" needs its own test. Commands already managed elsewhere are
    ''' skipped, and all others are released with Cancel False.
    ''' </summary>
    Private Sub frmDocRelazioneIncidente_ExecuteUICommand(sender As Object, e As Framework.UI.Menu.ExecuteUICommandCancelEventArgs)
      If e.Managed Then Exit Sub
      Dim bRet As Boolean = True
      Dim DisplayEventManager As Boolean = False
      e.Managed = True
      If e.Name.StartsWith("tbrRow") Or e.Name = "tbrAddONU" Then
        bRet = OnExecuteRowCommand(sender, e)
        ' The event manager is shown only when a row command failed, since that is when
        ' OnExecuteRowCommand queued an error.
        DisplayEventManager = Not (bRet)
      Else
        e.Managed = False
      End If
      If Not (bRet) Then
        e.Cancel = True
        If DisplayEventManager Then Framework.App.BaseApp.Current.EventMan.Display()
      Else
        e.Cancel = False
      End If

    End Sub
    ''' <summary>
    ''' Unhooks the command handler and this close handler itself, so a closed form no longer
    ''' receives commands.
    ''' </summary>
    Private Sub frmDocRelazioneIncidente_FormClosed_Commands(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
      'Rimuovi gli handler
      RemoveHandler MyClass.ExecuteUICommand, AddressOf Me.frmDocRelazioneIncidente_ExecuteUICommand
      RemoveHandler MyClass.FormClosed, AddressOf Me.frmDocRelazioneIncidente_FormClosed_Commands
    End Sub
#End Region

    ''' <summary>
    ''' Replaces barTableMan with a new hidden strip filled from the "RA.DOC.BAR.TABLE" menu
    ''' definitions. proInitControls docks whatever barTableMan holds when it runs, and
    ''' binder_eEnablingControl toggles its Enabled state.
    ''' </summary>
    Private sub InitializeCommands()
      'Inizializza barTableMan
      Me.barTableMan = New ToolStrip
      Me.barTableMan.Visible = False
      'Aggiungi le dichiarazioni previste nel menu tramite Name
      Try
        'Aggancia un handler per gestire le invocazioni dei comandi da Menu,Toolbar
        AddHandler Me.ExecuteUICommand, AddressOf Me.frmDocRelazioneIncidente_ExecuteUICommand
        AddHandler Me.FormClosed, AddressOf Me.frmDocRelazioneIncidente_FormClosed_Commands

        Dim bars = Framework.UI.Menu.clContextMenuManager.CreateItems("RA.DOC.BAR.TABLE", Nothing, Me)
        ' A null or empty result leaves the strip without items.
        If bars IsNot Nothing AndAlso bars.Length > 0 Then Me.barTableMan.Items.AddRange(bars)
      Catch ex As Exception
        ' On failure both handlers are detached again and the error is only logged, so the form
        ' keeps no command hook without a bar.
        RemoveHandler MyClass.ExecuteUICommand, AddressOf Me.frmDocRelazioneIncidente_ExecuteUICommand
        RemoveHandler MyClass.FormClosed, AddressOf Me.frmDocRelazioneIncidente_FormClosed_Commands
        Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
      End Try
    End Sub

    ''' <summary>
    ''' Backing store for LocalCache. It is emptied whenever the form reports a modification, so
    ''' reports built afterwards do not use stale data.
    ''' </summary>
    Private dsLocalCache As DataSet

    ''' <summary>
    ''' Lazily creates an adrmanDataSet on first read. ReportManager_ePreparingDataForReport hands
    ''' it to the report as its data source.
    ''' </summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Property LocalCache() As DataSet
      Get
        If dsLocalCache Is Nothing Then
          dsLocalCache = New adrmanDataSet()
        End If
        Return dsLocalCache
      End Get
      Protected Set(ByVal value As DataSet)
        dsLocalCache = value
      End Set
    End Property


#Region "Proprietà"
    'frmSelectorTool
    Private frmSelectorTool As IFormManagerToolSupport(Of OpenToolsFormEventArgs)

    ''' <summary>
    ''' Proprietà che gestisce l'utilizzo del Tool di ricerca e selezione
    ''' </summary>
    ''' <value>Form Tool da utilizzare</value>
    ''' <remarks></remarks>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Property SelectorTool() As IFormManagerToolSupport(Of OpenToolsFormEventArgs)
      Get
        ' Opens the "ONUDocRelazioneIncidenteRiga" tool on first read and keeps it only when the
        ' open succeeded and the result implements the tool interface. Otherwise the property
        ' returns Nothing, and the next read tries again.
        If frmSelectorTool Is Nothing Then
          Dim e As New OpenToolsFormEventArgs(Me, "ONUDocRelazioneIncidenteRiga")
          e.Description = Framework.App.BaseApp.GetString("Seleziona ed aggiungi una o più materie ONU coinvolte")
          Dim res = FormManager.Current.OpenTool(Of Form)(e)
          If res.Item1 AndAlso res.Item2 IsNot Nothing AndAlso TypeOf (res.Item2) Is IFormManagerToolSupport(Of OpenToolsFormEventArgs) Then
            frmSelectorTool = DirectCast(res.Item2, IFormManagerToolSupport(Of OpenToolsFormEventArgs))
          End If
        End If
        Return frmSelectorTool
      End Get
      Protected Set(ByVal value As IFormManagerToolSupport(Of OpenToolsFormEventArgs))
        ' A previous tool that is a Form is closed before the new value replaces it.
        If frmSelectorTool IsNot Nothing AndAlso TypeOf frmSelectorTool Is Form Then
          DirectCast(frmSelectorTool, Form).Close()
          frmSelectorTool = Nothing
        End If
        frmSelectorTool = value
      End Set
    End Property
#End Region

    ''' <summary>
    ''' Returns False when no report manager exists yet (it is created after a successful sync) or
    ''' when it cannot preview. The first call chooses report "rptDocRelazioneIncidenteMod01" under
    ''' "RIX", prepares its data and takes the preview control. Later calls reuse uPrw and only
    ''' re-run data preparation with the existing Parameters.
    ''' </summary>
    Public Overridable Function PrintPreviewControl() As Boolean
      Dim bRet As Boolean = False
      Try
        If Me.ReportManager IsNot Nothing AndAlso Me.ReportManager.CanPrintPreview Then
          'Reperisci il report da eseguire
          If Me.uPrw Is Nothing Then
            Dim drReport As DataRow = ReportManager.ChooseReportFromQuery("RIX", "rptDocRelazioneIncidenteMod01")
            If drReport IsNot Nothing AndAlso ReportManager.OnPreparingDataForReport(New Framework.UI.Reports.Events.ReportManagerParametersCancelEventArgs(drReport)) Then
              ' CType throws InvalidCastException if the manager returns another control type; the
              ' Catch then returns False and logs it.
              uPrw = CType(ReportManager.PrintPreviewControl, Global.Jallavik.ADR.Reports.ucPreview)
              bRet = (uPrw IsNot Nothing)
            End If
          Else
            If Me.ReportManager.OnPreparingDataForReport(Me.ReportManager.Parameters) Then
              bRet = True
            End If
          End If
        End If
      Catch ex As Exception
        bRet = False
        Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
      End Try
      Return bRet
    End Function

#Region "frmDOC Support"
    ''' <summary>
    ''' dicRiquadri caches field panels by tree group name; dicPages caches row grids by entity
    ''' type. Both are created on first use.
    ''' </summary>
    Private dicRiquadri As Dictionary(Of String, Control)
    Private dicPages As Dictionary(Of Type, Framework.UI.List.ucBaseDataListView)
    ''' <summary>
    ''' Returns the cached panel for a key or builds one: "DocRelazioneIncidente234",
    ''' "DocRelazioneIncidente5" and "DocRelazioneIncidente78" map to their own panels, and any
    ''' other key gets a carrier panel. That panel is cached under that key, so two different
    ''' unknown keys get two separate instances.
    ''' </summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Default Protected Overloads ReadOnly Property Riquadri(ByVal sKey As String) As Control
      Get
        Dim oRet As Control = Nothing
        If Me.dicRiquadri IsNot Nothing Then If Not dicRiquadri.TryGetValue(sKey, oRet) Then oRet = Nothing
        If oRet Is Nothing Then
          Select Case sKey
            Case "DocRelazioneIncidente234"
              oRet = New Core.UI.ucDocRelazioneIncidenteLuogo()
            Case "DocRelazioneIncidente5"
              oRet = New Core.UI.ucDocRelazioneIncidenteDescrizione()
            Case "DocRelazioneIncidente78"
              oRet = New Core.UI.ucDocRelazioneIncidenteCauseConseguenze()
            Case Else
              oRet = New Core.UI.ucDocRelazioneIncidenteTrasportatore()
          End Select
          ' The panel is bound only when both Binder and Source exist. One built without them
          ' stays cached unbound, because later reads return the cached control unchanged.
          If Me.Binder Is Nothing OrElse Me.Source Is Nothing Then
          Else
            Me.Binder.AssignField(oRet, Me.Source)
            ' Writes EnableControls back with its own value so its setter runs again now that this
            ' panel is bound.
            Me.Binder.EnableControls = Me.Binder.EnableControls
          End If
          If dicRiquadri Is Nothing Then
            dicRiquadri = New Dictionary(Of String, Control) From {{sKey, oRet}}
          Else
            dicRiquadri.Add(sKey, oRet)
          End If
        End If
        Return oRet
      End Get
    End Property
#Region "Gestione OnNewITem e OnSync"
    ''' <summary>
    ''' Returning False means this form never creates a new report; it only edits one found by
    ''' OnSync.
    ''' </summary>
    Protected Overrides Function OnNewItem() As Boolean
      Return False
    End Function

    ''' <summary>
    ''' ObjectGUID means the report's own GUID when ObjectParent is empty, and SingleOrDefault then
    ''' throws on duplicates. Otherwise it is the parent document's GUID: matching reports are
    ''' loaded ordered by Localizzazione, and the first tracked one becomes Current. Doc and the
    ''' rows are included because the tree, the status check and the report manager read them.
    ''' </summary>
    Protected Overrides Function OnSync() As Boolean
      Dim bRet As Boolean = False


      If String.IsNullOrEmpty(Me.Parameters.ObjectParent) Then
        Me.Current = (From relazione In Context.DocRelazioneIncidente.Include(Function(d) d.Doc).Include(Function(d) d.DocRelazioneIncidenteRiga)
                      Where relazione.GUID = Me.Parameters.ObjectGUID Select relazione).SingleOrDefault
      Else
        Call (From relazione In Context.DocRelazioneIncidente.Include(Function(d) d.Doc).Include(Function(d) d.DocRelazioneIncidenteRiga)
        Where relazione.GUIDP_Doc = Me.Parameters.ObjectGUID Select relazione Order By relazione.Localizzazione).Load()
        If Context.DocRelazioneIncidente.Local.Count > 0 Then Me.Current = Context.DocRelazioneIncidente.Local.FirstOrDefault
      End If
      proSetDescription()
      If Me.Current IsNot Nothing Then bRet = True
      Return bRet
    End Function

    ''' <summary>
    ''' Procedura che costuisce un ucBaseEntityPanel (oppure ucDataListView) sulla base dell'istanza seleziona del livello 0.
    ''' </summary>
    ''' <remarks></remarks>
    Private Function priGetPage(Of TEntityPage As {New, EntityBase, IDocumentPageEntity(Of DocRelazioneIncidente)})() As ucGrdDocRelazionePage(Of DocRelazioneIncidente, TEntityPage)
      ' Keeps one grid per entity type and, on each call, points it at the form's current Context
      ' and report. Modification handlers are attached only on calls made while the grid is not
      ' yet initialised and editing is enabled. The grid is synced whenever Init returns True. Any
      ' exception yields Nothing, which leaves priViewNode with an empty detail panel.
      Dim oRet As ucGrdDocRelazionePage(Of DocRelazioneIncidente, TEntityPage) = Nothing
      Try
        If Me.dicPages Is Nothing Then
          oRet = New ucGrdDocRelazionePage(Of DocRelazioneIncidente, TEntityPage)()
          Me.dicPages = New Dictionary(Of Type, Framework.UI.List.ucBaseDataListView) From {{GetType(TEntityPage), oRet}}
        Else
          If Not (Me.dicPages.TryGetValue(GetType(TEntityPage), oRet)) Then
            oRet = New ucGrdDocRelazionePage(Of DocRelazioneIncidente, TEntityPage)()
            Me.dicPages.Add(GetType(TEntityPage), oRet)
          End If
        End If

        If oRet IsNot Nothing Then
          With oRet
            If .Context IsNot Me.Context Then .Context = Me.Context
            If .CurrentParent IsNot Me.Current Then .CurrentParent = Me.Current
            If Not (.isInit) AndAlso Me.Binder.EnableControls Then
              AddHandler .eIsModiChanged, MyClass.IsModiDelegate
              AddHandler .eAfterNewItem,
              Sub(sender As Object, e As CancelEventArgs(Of TEntityPage))
                OnIsModiChanged()
              End Sub
            End If
            .Enabled = Me.Binder.EnableControls
            If .Init Then
              .Sync()
            End If
          End With
        End If
      Catch ex As Exception
        oRet = Nothing
        Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
      End Try
      Return oRet
    End Function
#End Region

    ''' <summary>
    ''' Runs only for a non-cancelled sync. The report manager gets the document type and the
    ''' lowercased localisation, falling back to "it" when it is empty: for example "EN" becomes
    ''' "en".
    ''' </summary>
    Private Sub frmDocRelazioneIncidente_eAfterSync(sender As Object, e As CancelEventArgs(Of DocRelazioneIncidente)) Handles Me.eAfterSync
      'Imposta la proprietà
      If Not (e.Cancel) Then
        AddHandler Me.eIsModiChanged, AddressOf frmDocRelazioneIncidente_eIsModiChanged
        AddHandler Me.eBeforeUpdate, AddressOf frmDocRelazioneIncidente_eBeforeUpdate
        tvStruttura.ReloadTree(Me.Context, e.Value.Doc)
        Me.ReportManager = New Global.Jallavik.ADR.Reports.clReportMan(Current.Doc.Tipo,
                          If(String.IsNullOrEmpty(Framework.App.BaseApp.Localisation), "it", Framework.App.BaseApp.Localisation.ToLowerInvariant))
        AddHandler Me.ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport
      End If
    End Sub

    ''' <summary>
    ''' Drops cached report data on every modification, so the next report rebuilds LocalCache.
    ''' </summary>
    Private Sub frmDocRelazioneIncidente_eIsModiChanged(sender As Object, e As EventArgs)
      If Me.dsLocalCache IsNot Nothing Then Me.dsLocalCache.Clear()
    End Sub

    Private Sub frmDocRelazioneIncidente_eBeforeUpdate(sender As Object, e As CancelEventArgs)

    End Sub

#End Region

    Private Sub frmDocRelazioneIncidente_Load(sender As Object, e As EventArgs) Handles Me.Load
      'Setta le opzioni di visualizzazione dell'albero
      Me.tvStruttura.OnExpand()
    End Sub

    Private Sub frmDocRelazioneIncidente_Closed(sender As Object, e As EventArgs) Handles Me.Closed
      ' Unhooks the handlers added after sync; the report manager is checked first because it
      ' exists only after a successful sync.
      If Me.ReportManager IsNot Nothing Then RemoveHandler Me.ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport
      RemoveHandler Me.eIsModiChanged, AddressOf frmDocRelazioneIncidente_eIsModiChanged
      RemoveHandler Me.eBeforeUpdate, AddressOf frmDocRelazioneIncidente_eBeforeUpdate
    End Sub

    ''' <summary>
    ''' Reacts only to this form's own manager. It supplies the lazily built LocalCache, the shared
    ''' formula table, a title taken from the report's Localizzazione field and the data context.
    ''' </summary>
    Private Sub ReportManager_ePreparingDataForReport(sender As Object, e As Framework.UI.Reports.Events.PrepareDataForReportCancelEventArgs)
      If sender Is Me.ReportManager Then
        Me.ReportManager.Parameters.DataSetSource = LocalCache
        Me.ReportManager.ReportParameter(Enums.enDefaultReportParameters.Formula.ToString) = Framework.App.BaseApp(Of ADRApp).Current.LocalReportDataSource.Tables("LocalReportFormula")
        Me.ReportManager.ReportParameter(Enums.enDefaultReportParameters.Title.ToString) = "{DocRelazioneIncidente.Localizzazione}"
        Me.ReportManager.ReportParameter(Enums.enDefaultReportParameters.Context.ToString) = Me.Context
      End If
    End Sub

    Private Sub ReportManager_Application_Idle(sender As Object, e As EventArgs)
      ' Detaches itself first so the refresh runs on one idle pass only.
      RemoveHandler Application.Idle, AddressOf Me.ReportManager_Application_Idle
      Application.DoEvents()
      Me.uPrw.RefreshReport()
      Application.DoEvents()
    End Sub

    Private Sub tvStruttura_SelectionChange(sender As Object, e As EventArgs)
      Me.priViewNode(tvStruttura.SelectedNode)
    End Sub

    ''' <summary>
    ''' Shows the page of the node selected in the structure tree in the detail panel, under the page header:
    ''' the grid of the goods rows for page 6, the panel of the report's fields (Riquadri) for the other
    ''' pages. The pages are the folder nodes that the tree reads from the pages table
    ''' (LocalReportDataSource, DocRelazioneIncidentePages, by Name); the report's own node shows none.
    ''' </summary>
    Private Sub priViewNode(ByVal nSelectedNode As UI.Tree.BaseNode)
      ' Non-folder nodes and a failed priGetPage both leave ctlPage Nothing. The header is then
      ' hidden and the detail panel cleared, while the header keeps its previous caption.
      Dim ctlPage As Control = Nothing
      If TypeOf nSelectedNode Is UI.Tree.Nodes.NodeFolder Then
        If nSelectedNode.GroupName = "DocRelazioneIncidente6" Then
          ctlPage = Me.priGetPage(Of DocRelazioneIncidenteRiga)()
        Else
          ctlPage = Me.Riquadri(nSelectedNode.GroupName)
        End If
      End If
      If ctlPage IsNot Nothing Then
        uHeaderPage.CaptionText = nSelectedNode.Text
        uHeaderPage.PanelIconIndex = nSelectedNode.IconIndex
      End If
      uHeaderPage.Visible = ctlPage IsNot Nothing
      cMainSplitExtender.DetailPanel.InnerControl = ctlPage
    End Sub

    ''' <summary>
    ''' Keeps the row toolbar's enabled state in step with the binder's editing state.
    ''' </summary>
    Private Sub binder_eEnablingControl(sender As Object, e As EnablingControlEventArgs)
      If sender Is Me.Binder Then
        Me.barTableMan.Enabled = e.NewValue
      End If
    End Sub

    ''' <summary>
    ''' Subscribes after the base binding has created the Binder. It locks editing when the document
    ''' status is "TER", "BLO" or "DEL". Current and its Doc must already be loaded here.
    ''' </summary>
    Protected Overrides Sub proBindControls()
      MyBase.proBindControls()
      If Me.Binder IsNot Nothing Then
        AddHandler Me.Binder.eEnablingControl, AddressOf Me.binder_eEnablingControl
        If Current.Doc.Stato = "TER" OrElse Current.Doc.Stato = "BLO" OrElse Current.Doc.Stato = "DEL" Then
          Me.Binder.EnableControls = False
        End If
      End If
    End Sub

    ''' <summary>
    ''' Builds the tree, header and split extender before the base initialisation runs, all inside a
    ''' suspended layout. The Finally block resumes layout even when a step fails, and failures are
    ''' only logged.
    ''' </summary>
    Protected Overrides Sub proInitControls()
      MyBase.SuspendLayout()
      Try
        'Inizializzazioni controlli
        tvStruttura = New UI.Tree.TreeView.ucBaseDocPageTreeView(Of Entities.Main.DocRelazioneIncidente)
        tvStruttura.IconIndexDataPropertyName = "IconIndex"
        tvStruttura.ColumnMoreDataPropertyName = "MoreData"
        tvStruttura.ColumnFirstHeader = Framework.App.BaseApp.GetString("Pagina")
        tvStruttura.ColumnSecondHeader = Framework.App.BaseApp.GetString("Dati")
        AddHandler tvStruttura.SelectionChanged, AddressOf Me.tvStruttura_SelectionChange

        uHeaderPage = New Framework.UI.ucHeaderPanel()
        uHeaderPage.Visible = False
        uHeaderPage.Size = New Size(100, 48)
        uHeaderPage.CaptionHeight = 46
        uHeaderPage.CaptionFont = New Font(uHeaderPage.Font.FontFamily, 20, uHeaderPage.Font.Style)
        uHeaderPage.BorderStyle = UI.BorderStyles.Flat
        uHeaderPage.CaptionText = String.Empty
        uHeaderPage.PanelIconImageList = UI.Icons.absIconManager.Current.Library(UI.Icons.enIconSize.Size24x24)

        uHeaderPage.Name = "uHeaderPage"
        ' The extender takes over panMain: the tree fills the main side, and the detail side
        ' stacks the row toolbar, then the header, above the page.
        cMainSplitExtender = New clSplitContainerExtender(Me.panMain)
        cMainSplitExtender.MainPanel.InnerControl = Me.tvStruttura
        cMainSplitExtender.DetailPanel.Bars(DockStyle.Top).Add(Me.barTableMan)
        cMainSplitExtender.DetailPanel.AddControlCustomPosition(uHeaderPage, DockStyle.Top)
        cMainSplitExtender.DetailPanel.EmptyMessage = Framework.App.BaseApp.GetString("Nessuna pagina selezionata")

        MyBase.proInitControls()

      Catch ex As Exception
        Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
      Finally
        MyBase.ResumeLayout(False)
        MyBase.PerformLayout()
      End Try

    End Sub


    ''' <summary>
    ''' Exposes the page header as the form's title control for the application window style.
    ''' </summary>
    Public ReadOnly Property TitleControls() As System.Windows.Forms.Control() Implements Framework.App.IAppWinStyle.TitleControls
      Get
        Return New Control() {Me.uHeaderPage}
      End Get
    End Property


  End Class

End Namespace
