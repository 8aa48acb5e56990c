' The window of ADR's reports (initial, annual and extraordinary: DocRelazione.RAI/RAA/RAX), built on its base
' (Helpers.frmDocRelazione), its pages' controls (ucDocRelazioneRiquadri,
' ucDocRelazioneFirme, ucGrdDocRelazionePage) and the tree that lists a report's pages (ucBaseDocPageTreeView, from
' the DocRelazionePages table). Laid out like its neighbour the accident report window (frmDocRelazioneIncidente):
' the tree of the pages on the left, the selected page on the right, a grid for the pages of rows and the panel of
' the report's own fields for the others.
Imports System.ComponentModel
Imports System.Data.Entity
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.FormManager.Forms
Imports Jallavik.Framework.UI.FormManager.Interfaces
Imports Jallavik.Framework.UI.List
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
  Partial Public Class frmDocRelazione
    ''' <summary>
    ''' Splits panMain into the tree of pages (MainPanel) and the shown page
    ''' (DetailPanel.InnerControl); the row commands read the current page grid back from
    ''' DetailPanel.InnerControl, so what priViewNode puts there decides which grid they act on.
    ''' </summary>
    Private cMainSplitExtender As clSplitContainerExtender
    Private tvStruttura As UI.Tree.TreeView.ucBaseDocPageTreeView(Of DocRelazione)
    Private uHeaderPage As Framework.UI.ucHeaderPanel
    ''' <summary>
    ''' Panels of the report's own fields, keyed by the tree's group name, built and bound once by
    ''' Riquadri and reused on every later visit to that page.
    ''' </summary>
    Private dicRiquadri As Dictionary(Of String, Control)
    ''' <summary>
    ''' One grid per page-row entity type, created lazily by priGetPage and kept for the life of the
    ''' form.
    ''' </summary>
    Private dicPages As Dictionary(Of Type, Framework.UI.List.ucBaseDataListView)
    ''' <summary>
    ''' Backing field of LocalCache; frmDocRelazione_eIsModiChanged empties it whenever the form's
    ''' modified state changes.
    ''' </summary>
    Private dsLocalCache As DataSet

    Public Sub New()
      InitializeComponent()
      If Not Framework.App.BaseApp.DesignMode Then
        ' Its tool bar, made by InitializeCommands, is placed by proInitControls.
        InitializeCommands()
        ' In design mode neither the command bar nor the tree, header and split panels are built.
        proInitControls()
      End If
    End Sub

    ''' <summary>
    ''' The row commands of the page grid in the detail panel (add, remove, the default rows of the company).
    ''' </summary>
    Private Sub frmDocRelazione_ExecuteUICommand(sender As Object, e As Framework.UI.Menu.ExecuteUICommandCancelEventArgs)
      ' Commands already handled elsewhere or not named tbrRow… are left alone; setting Managed
      ' claims this one for this handler.
      If e.Managed OrElse Not e.Name.StartsWith("tbrRow") Then Exit Sub
      e.Managed = True
      Dim bRet As Boolean = True
      Try
        ' Only a page grid implements the row operations; with a panel of fields or no page, the
        ' cast yields Nothing and bRet stays True.
        Dim oIGrdPageOper As IGrdDocRelazionePageOperations = TryCast(Me.cMainSplitExtender.DetailPanel.InnerControl, IGrdDocRelazionePageOperations)
        If oIGrdPageOper IsNot Nothing Then
          Select Case e.Name
            Case "tbrRowAdd" : bRet = oIGrdPageOper.NewRow
            Case "tbrRowDel" : bRet = oIGrdPageOper.RemoveRow
            Case "tbrRowDefault" : bRet = oIGrdPageOper.SetDefaultRows
          End Select
        End If
      Catch ex As Exception
        bRet = False
        Framework.App.BaseApp.Current.EventMan.Generate(ex)
      End Try
      ' Example: tbrRowDel returning False shows the collected events and sets Cancel; a success
      ' tells the form its data changed instead.
      If bRet Then Me.OnIsModiChanged() Else Framework.App.BaseApp.Current.EventMan.Display()
      e.Cancel = Not bRet
    End Sub

    ''' <summary>
    ''' Detaches both handlers that InitializeCommands attached, this one included, so neither is
    ''' left on the closed form.
    ''' </summary>
    Private Sub frmDocRelazione_FormClosed_Commands(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
      RemoveHandler MyClass.ExecuteUICommand, AddressOf Me.frmDocRelazione_ExecuteUICommand
      RemoveHandler MyClass.FormClosed, AddressOf Me.frmDocRelazione_FormClosed_Commands
    End Sub

    ''' <summary>
    ''' The table toolbar of the pages of rows, from the "RA.DOC.BAR.TABLE" menu definition; hidden until a page
    ''' shows it.
    ''' </summary>
    Private Sub InitializeCommands()
      ' Created hidden here, before proInitControls docks it in the detail panel; priViewNode
      ' shows it only with a grid.
      Me.barTableMan = New ToolStrip
      Me.barTableMan.Visible = False
      Try
        AddHandler Me.ExecuteUICommand, AddressOf Me.frmDocRelazione_ExecuteUICommand
        AddHandler Me.FormClosed, AddressOf Me.frmDocRelazione_FormClosed_Commands
        ' When the menu definition yields no items the bar stays empty but the handlers remain
        ' attached.
        Dim bars = Framework.UI.Menu.clContextMenuManager.CreateItems("RA.DOC.BAR.TABLE", Nothing, Me)
        If bars IsNot Nothing AndAlso bars.Length > 0 Then Me.barTableMan.Items.AddRange(bars)
      Catch ex As Exception
        ' On any failure both handlers are detached again, so row commands go unhandled here, and
        ' the error is logged rather than shown; the form still opens.
        RemoveHandler MyClass.ExecuteUICommand, AddressOf Me.frmDocRelazione_ExecuteUICommand
        RemoveHandler MyClass.FormClosed, AddressOf Me.frmDocRelazione_FormClosed_Commands
        Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
      End Try
    End Sub

    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Property LocalCache() As DataSet
      Get
        ' Created on first read as an adrmanDataSet; a derived form may put its own dataset
        ' through the protected setter.
        If dsLocalCache Is Nothing Then dsLocalCache = New adrmanDataSet()
        Return dsLocalCache
      End Get
      Protected Set(ByVal value As DataSet)
        dsLocalCache = value
      End Set
    End Property

    ''' <summary>
    ''' The panel of the report's own fields for a page: boxes A and B (company and adviser), or the signatures.
    ''' </summary>
    <Browsable(False), EditorBrowsable(EditorBrowsableState.Never), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Default Protected Overloads ReadOnly Property Riquadri(ByVal sKey As String) As Control
      Get
        Dim oRet As Control = Nothing
        ' A cached panel is returned as it is, without being bound again.
        If Me.dicRiquadri IsNot Nothing AndAlso Me.dicRiquadri.TryGetValue(sKey, oRet) Then Return oRet
        ' "DocRelazioneFirme" gets the signatures panel; any other key gets a new boxes panel of
        ' its own.
        Select Case sKey
          Case "DocRelazioneFirme"
            oRet = New Core.UI.ucDocRelazioneFirme()
          Case Else
            oRet = New Core.UI.ucDocRelazioneRiquadri()
        End Select
        ' The new panel is bound to the current Source only when both Binder and Source exist;
        ' EnableControls is then set to its own value with the panel in place.
        If Me.Binder IsNot Nothing AndAlso Me.Source IsNot Nothing Then
          Me.Binder.AssignField(oRet, Me.Source)
          Me.Binder.EnableControls = Me.Binder.EnableControls
        End If
        ' Adding cannot meet a duplicate key, since TryGetValue just missed for sKey.
        If dicRiquadri Is Nothing Then dicRiquadri = New Dictionary(Of String, Control)
        dicRiquadri.Add(sKey, oRet)
        Return oRet
      End Get
    End Property

    ''' <summary>
    ''' This window opens stored reports only: a new one is made by its property window (DocRelazione.RAA.pro).
    ''' </summary>
    Protected Overrides Function OnNewItem() As Boolean
      ' Refusing a new item keeps this window to stored reports.
      Return False
    End Function

    ''' <summary>
    ''' The report of that GUID, or with a parent ("Doc") the report of that document.
    ''' </summary>
    Protected Overrides Function OnSync() As Boolean
      ' Without a parent, ObjectGUID is the report's own GUID and SingleOrDefault gives Nothing
      ' when no report matches.
      If String.IsNullOrEmpty(Me.Parameters.ObjectParent) Then
        Me.Current = (From relazione In Context.DocRelazione.Include(Function(d) d.Doc)
                      Where relazione.GUID = Me.Parameters.ObjectGUID Select relazione).SingleOrDefault
      Else
        ' With a parent, ObjectGUID is the document's GUID: all of its reports are loaded into the
        ' context, ordered by Localizzazione.
        Call (From relazione In Context.DocRelazione.Include(Function(d) d.Doc)
              Where relazione.GUIDP_Doc = Me.Parameters.ObjectGUID Select relazione Order By relazione.Localizzazione).Load()
        ' When no report was loaded, Current is left as it was before the call.
        If Context.DocRelazione.Local.Count > 0 Then Me.Current = Context.DocRelazione.Local.FirstOrDefault
      End If
      ' The description is set even when no report was found; the result then reports failure.
      proSetDescription()
      Return Me.Current IsNot Nothing
    End Function

    ''' <summary>
    ''' One grid for each kind of page row, following the current report.
    ''' </summary>
    Private Function priGetPage(Of TEntityPage As {New, EntityBase, IDocumentPageEntity(Of DocRelazione)})() As ucGrdDocRelazionePage(Of DocRelazione, TEntityPage)
      ' Any failure is logged and Nothing returned, so priViewNode shows no page and hides the
      ' toolbar.
      Dim oRet As ucGrdDocRelazionePage(Of DocRelazione, TEntityPage) = Nothing
      Try
        Dim oPage As Framework.UI.List.ucBaseDataListView = Nothing
        If Me.dicPages Is Nothing Then Me.dicPages = New Dictionary(Of Type, Framework.UI.List.ucBaseDataListView)
        If Me.dicPages.TryGetValue(GetType(TEntityPage), oPage) Then
          oRet = CType(oPage, ucGrdDocRelazionePage(Of DocRelazione, TEntityPage))
        Else
          oRet = New ucGrdDocRelazionePage(Of DocRelazione, TEntityPage)()
          Me.dicPages.Add(GetType(TEntityPage), oRet)
        End If
        With oRet
          ' Reference checks re-point a cached grid at the form's current context and report after
          ' each sync, without resetting it when unchanged.
          If .Context IsNot Me.Context Then .Context = Me.Context
          If .CurrentParent IsNot Me.Current Then .CurrentParent = Me.Current
          ' Change handlers are attached only while the grid is not yet initialised and the form
          ' is editable, so a read-only form's grids never report changes to it.
          If Not (.isInit) AndAlso Me.Binder.EnableControls Then
            AddHandler .eIsModiChanged, MyClass.IsModiDelegate
            AddHandler .eAfterNewItem, Sub(sender As Object, e As CancelEventArgs(Of TEntityPage)) OnIsModiChanged()
          End If
          .Enabled = Me.Binder.EnableControls
          ' The grid syncs only when Init returns True.
          If .Init Then .Sync()
        End With
      Catch ex As Exception
        oRet = Nothing
        Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
      End Try
      Return oRet
    End Function

    Private Sub frmDocRelazione_eAfterSync(sender As Object, e As CancelEventArgs(Of DocRelazione)) Handles Me.eAfterSync
      If Not (e.Cancel) Then
        AddHandler Me.eIsModiChanged, AddressOf frmDocRelazione_eIsModiChanged
        ' Runs only after a sync that was not canceled: reloads the tree of the report's document
        ' and makes a report manager for its type.
        tvStruttura.ReloadTree(Me.Context, e.Value.Doc)
        ' Language is the lowered Localisation, "it" when it is empty; for example "EN" gives
        ' "en".
        Me.ReportManager = New Global.Jallavik.ADR.Reports.clReportMan(Current.Doc.Tipo,
                          If(String.IsNullOrEmpty(Framework.App.BaseApp.Localisation), "it", Framework.App.BaseApp.Localisation.ToLowerInvariant))
        AddHandler Me.ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport
      End If
    End Sub

    Private Sub frmDocRelazione_eIsModiChanged(sender As Object, e As EventArgs)
      ' Nothing to clear when LocalCache was never read.
      If Me.dsLocalCache IsNot Nothing Then Me.dsLocalCache.Clear()
    End Sub

    Private Sub frmDocRelazione_Load(sender As Object, e As EventArgs) Handles Me.Load
      Me.tvStruttura.OnExpand()
    End Sub

    Private Sub frmDocRelazione_Closed(sender As Object, e As EventArgs) Handles Me.Closed
      ' ReportManager exists only after a successful sync, hence the check before detaching.
      If Me.ReportManager IsNot Nothing Then RemoveHandler Me.ReportManager.ePreparingDataForReport, AddressOf ReportManager_ePreparingDataForReport
      RemoveHandler Me.eIsModiChanged, AddressOf frmDocRelazione_eIsModiChanged
    End Sub

    Private Sub ReportManager_ePreparingDataForReport(sender As Object, e As Framework.UI.Reports.Events.PrepareDataForReportCancelEventArgs)
      ' Events raised by any other report manager are ignored.
      If sender Is Me.ReportManager Then
        ' Reports read the form's LocalCache, created on this first read if needed, plus the
        ' application's formula table, a title built from the Localizzazione field and the form's
        ' context.
        Me.ReportManager.Parameters.DataSetSource = LocalCache
        Me.ReportManager.ReportParameter(Enums.enDefaultReportParameters.Formula.ToString) = Framework.App.BaseApp(Of ADRApp).Current.LocalReportDataSource.Tables("LocalReportFormula")
        Me.ReportManager.ReportParameter(Enums.enDefaultReportParameters.Title.ToString) = "{DocRelazione.Localizzazione}"
        Me.ReportManager.ReportParameter(Enums.enDefaultReportParameters.Context.ToString) = Me.Context
      End If
    End Sub

    Private Sub tvStruttura_SelectionChange(sender As Object, e As EventArgs)
      Me.priViewNode(tvStruttura.SelectedNode)
    End Sub

    ''' <summary>
    ''' Shows the page of the node selected in the tree (the folders that the tree reads from the pages table,
    ''' DocRelazionePages, by Name): the grid of its rows for a page named after its row entity, the panel of the
    ''' report's fields for the others; the table toolbar goes with the grids.
    ''' </summary>
    Private Sub priViewNode(ByVal nSelectedNode As UI.Tree.BaseNode)
      Dim ctlPage As Control = Nothing
      ' Only folder nodes show a page: "DocRelazioneVeicolo" gives its grid, "DocRelazioneFirme"
      ' the signatures panel, any other group name a boxes panel; other nodes leave ctlPage
      ' Nothing.
      If TypeOf nSelectedNode Is UI.Tree.Nodes.NodeFolder Then
        Select Case nSelectedNode.GroupName
          Case "DocRelazioneVeicolo" : ctlPage = Me.priGetPage(Of DocRelazioneVeicolo)()
          Case "DocRelazioneOnuPerTipoContenitore" : ctlPage = Me.priGetPage(Of DocRelazioneOnuPerTipoContenitore)()
          Case "DocRelazioneOnuPerClasse" : ctlPage = Me.priGetPage(Of DocRelazioneOnuPerClasse)()
          Case "DocRelazioneDipendente" : ctlPage = Me.priGetPage(Of DocRelazioneDipendente)()
          Case "DocRelazioneDipendenteFormazione" : ctlPage = Me.priGetPage(Of DocRelazioneDipendenteFormazione)()
          Case "DocRelazioneControlloInterno" : ctlPage = Me.priGetPage(Of DocRelazioneControlloInterno)()
          Case "DocRelazioneEventoParticolare" : ctlPage = Me.priGetPage(Of DocRelazioneEventoParticolare)()
          Case "DocRelazioneMisuraSicurezza" : ctlPage = Me.priGetPage(Of DocRelazioneMisuraSicurezza)()
          Case "DocRelazioneDisposizione" : ctlPage = Me.priGetPage(Of DocRelazioneDisposizione)()
          Case "DocRelazioneRaccomandazione" : ctlPage = Me.priGetPage(Of DocRelazioneRaccomandazione)()
          Case Else : ctlPage = Me.Riquadri(nSelectedNode.GroupName)
        End Select
      End If
      ' With no page the header keeps its old caption and icon but is hidden just below, and the
      ' detail panel is emptied.
      If ctlPage IsNot Nothing Then
        uHeaderPage.CaptionText = nSelectedNode.Text
        uHeaderPage.PanelIconIndex = nSelectedNode.IconIndex
      End If
      uHeaderPage.Visible = ctlPage IsNot Nothing
      ' The table toolbar follows the page: shown for grids only.
      Me.barTableMan.Visible = TypeOf ctlPage Is IGrdDocRelazionePageOperations
      cMainSplitExtender.DetailPanel.InnerControl = ctlPage
    End Sub

    Private Sub binder_eEnablingControl(sender As Object, e As EnablingControlEventArgs)
      ' Keeps the toolbar's enabled state in step with the form's binder.
      If sender Is Me.Binder Then Me.barTableMan.Enabled = e.NewValue
    End Sub

    Protected Overrides Sub proBindControls()
      MyBase.proBindControls()
      If Me.Binder IsNot Nothing Then
        AddHandler Me.Binder.eEnablingControl, AddressOf Me.binder_eEnablingControl
        ' Reports in state TER, BLO or DEL open read-only.
        If Current.Doc.Stato = "TER" OrElse Current.Doc.Stato = "BLO" OrElse Current.Doc.Stato = "DEL" Then
          Me.Binder.EnableControls = False
        End If
      End If
    End Sub

    Protected Overrides Sub proInitControls()
      ' Layout stays suspended while the controls are built; Finally resumes it even when building
      ' fails.
      MyBase.SuspendLayout()
      Try
        tvStruttura = New UI.Tree.TreeView.ucBaseDocPageTreeView(Of DocRelazione)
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

        ' The toolbar and header are docked at the top of the detail panel, above the page that
        ' priViewNode sets.
        cMainSplitExtender = New clSplitContainerExtender(Me.panMain)
        cMainSplitExtender.MainPanel.InnerControl = Me.tvStruttura
        cMainSplitExtender.DetailPanel.Bars(DockStyle.Top).Add(Me.barTableMan)
        cMainSplitExtender.DetailPanel.AddControlCustomPosition(uHeaderPage, DockStyle.Top)
        cMainSplitExtender.DetailPanel.EmptyMessage = Framework.App.BaseApp.GetString("Nessuna pagina selezionata")

        ' The base initialisation runs only after this form's own controls exist.
        MyBase.proInitControls()
      Catch ex As Exception
        Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
      Finally
        MyBase.ResumeLayout(False)
        MyBase.PerformLayout()
      End Try
    End Sub

    ''' <summary>
    ''' Exposes the page header panel as the form's title area.
    ''' </summary>
    Public ReadOnly Property TitleControls() As System.Windows.Forms.Control() Implements Framework.App.IAppWinStyle.TitleControls
      Get
        ' A new array on each read, holding only the page header panel.
        Return New Control() {Me.uHeaderPage}
      End Get
    End Property

  End Class
End Namespace
