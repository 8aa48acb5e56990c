' Edits the technical file of one machine: a tree of chapters and documents held in the
' FascicoloTecnico table, where each document may carry one attached resource. That resource is a
' docFTEsterno row that shares the document's GUID and optionally links a fraBLOB row holding file
' bytes, RTF text or only file metadata. On load priGetDS rebuilds the tree from the nested-set
' values NodoSX/NodoDX, and before update priSetDS renumbers and writes the tree back into the
' rows. Selection cascades through SelectedDocument, SelectedExternalDocument and
' SelectedBlobDocument; each setter calls its priView method, which fills the title bar, the note,
' image or report panes and the resource command masks. Menu and toolbar commands reach
' frmDocFT2_ExecuteUICommand and are routed by name prefix. Resources are kept in the dataset or
' sent through the file-sharing profile chosen in Init, and report printing filters rows through a
' record-selection formula built from the dataset.
Option Explicit On
Option Infer On

Imports System.ComponentModel
Imports System.Text
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Enums
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.UI.Enums
Imports Jallavik.Framework.UI.FormManager.Enums
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.Menu.Enums
Imports Jallavik.Framework.UI.RTF
Imports Jallavik.Framework.UI.SplitContainerExtender
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.Users
Imports Jallavik.Macchine.Core
Imports Jallavik.Macchine.Core.Files.Sharing
Imports Jallavik.Macchine.Core.UI.Tree
Imports Jallavik.Macchine.Core.UI.Tree.Nodes
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Forms.UI.Bars
Imports Jallavik.Macchine.Reports

<CALVIVANWindow("FascicoloTecnico.doc", False)> _
Public Class frmDocFT2
    Implements ISupportsEdit

#Region " enum "

    ''' <summary>
    ''' Each member is a distinct bit, so the six resource buttons of barBlob can be combined into
    ''' one mask; for example Open Or Delete is 2 + 8 = 10. EnabledResourceCommands and
    ''' VisibleResourceCommands turn each bit into the Enabled or Visible state of one button,
    ''' matched by name.
    ''' </summary>
    <Flags()>
    Protected Enum enResourceCommands
        None = 0
        [New] = 1
        Open = 2
        Save = 4
        Delete = 8
        OpenOriginal = 16
        Download = 32
    End Enum

#End Region

#Region " Variabili "

    ''' <summary>
    ''' Last mask applied to barBlob's Enabled states. The setters compare against it and skip
    ''' updates that change nothing, and priInitializeCommands seeds it from the buttons' initial
    ''' states so that the first assignment only touches what differs.
    ''' </summary>
    Private iEnabledResourceCommands As enResourceCommands
    ''' <summary>
    ''' Visible counterpart of iEnabledResourceCommands, with the same seeding and the same change
    ''' check.
    ''' </summary>
    Private iVisibleResourceCommands As enResourceCommands
    ''' <summary>
    ''' Created on first use by FTModelliForm, hidden rather than closed when the user closes it,
    ''' and released in frmDocFT2_FormClosing_Deprecated.
    ''' </summary>
    Private frmFTModelli As frmToolFT
    ''' <summary>
    ''' Cached result of AutorizzazioneMinimaRichiesta; InitializeMultiUser sets it back to Nothing
    ''' so the next read computes it again for the current user.
    ''' </summary>
    Private cAutMin As clAutorizzazioneUtente

    ''' <summary>
    ''' Clipboard format names. Copy stores a dataset holding the selected resource row and its blob
    ''' under CLIPFORMATRESX; CanPaste and Paste check CLIPFORMATRESX first and CLIPFORMATDOCS
    ''' second.
    ''' </summary>
    Private Const CLIPFORMATDOCS As String = "CEM48C.FascicoloTecnicoRows"
    Private Const CLIPFORMATRESX As String = "CEM48C.docFTEsternoRows"

    ''' <summary>
    ''' Blank RTF document used wherever a note has no content. When stored text does not begin with
    ''' an RTF header, this is loaded first and the plain text is then assigned through Text.
    ''' </summary>
    Private sEmptyRTF As String = "{\rtf1\ansi\ansicpg1252\deff0\deflang1040{\fonttbl{\f0\fnil\fcharset0 Tahoma;}}" & Environment.NewLine & _
                                  "{\*\generator CEM4;}\viewkind4\uc1\pard\qj\f0\fs16\par" & Environment.NewLine & _
                                  "}"

    ''' <summary>
    ''' Wraps panMain: the structure bar and the tree go on the main side, while the resource and
    ''' title bars and the current resource view go on the detail side, which shows an empty message
    ''' while nothing is selected.
    ''' </summary>
    Private cMainSplitExtender As clSplitContainerExtender
    ''' <summary>
    ''' Wraps panNode inside the detail side of the main splitter: the preview editor sits on top
    ''' and the note, image or report view sits below.
    ''' </summary>
    Private cNodeSplitExtender As clSplitContainerExtender
    Private barStruttura As barGenericTreeStructureEditToolStrip
    Private tvStruttura As System.Windows.Forms.TreeView
    Private barTitolo As System.Windows.Forms.ToolStrip
    Private txtCodice As System.Windows.Forms.ToolStripTextBox
    Private txtTitolo As System.Windows.Forms.ToolStripTextBox
    Private barBlob As System.Windows.Forms.ToolStrip
    Private panNode As System.Windows.Forms.SplitContainer
    Private uEditorAnteprima As UI.Controls.ucRisorsaAllegataDettagliEditor
    Private uEditorOggetto As UI.Controls.ucImmagineAllegataDescrizioneEditor
    Private rtfEditorNote As rtfEditor
    Private panFSInfo As System.Windows.Forms.ToolStripStatusLabel

    ''' <summary>
    ''' Explicit code shown by CI; when it is empty, CI falls back to the base value for "Macchina".
    ''' </summary>
    Private sCI As String = String.Empty
    Private boEnableControls As Boolean = True
    ''' <summary>
    ''' The first row found after sync whose Tipo is FT1, FT2 or FT3. Its Tipo chooses the window
    ''' title and the report class prefix.
    ''' </summary>
    Private rowSelectedFT As cemfuDataSet.FascicoloTecnicoRow = Nothing
    ''' <summary>
    ''' Row of the selected tree node. It is written only through SelectedDocument, whose setter
    ''' refreshes the whole detail side.
    ''' </summary>
    Private rowSelectedDocument As cemfuDataSet.FascicoloTecnicoRow = Nothing
    ''' <summary>
    ''' Read through IsSelectedDocumentSystem, which reports True whenever no document is selected,
    ''' so commands meant for user nodes stay off.
    ''' </summary>
    Private boIsSelectedDocumentSystem As Boolean = True
    Private rowSelectedExternalDocument As cemfuDataSet.docFTEsternoRow = Nothing
    Private rowSelectedBlobDocument As cemfuDataSet.fraBLOBRow = Nothing
    ''' <summary>
    ''' Set when the tree structure changes without any row edit; isModi ORs it in, and priGetDS and
    ''' priSetDS clear it.
    ''' </summary>
    Private boIsTreeModi As Boolean = False
    Private rptReportManagerResources As absReportMan = Nothing
    ''' <summary>
    ''' Active file-sharing profile, or Nothing when resources stay inside the dataset; the
    ''' FSProfile setter stores only enabled profiles.
    ''' </summary>
    Private cFSProfile As clFileSharingProfile = Nothing
    Private gGUIDP_Progetto As Guid = Guid.Empty
    Private gGUIDP_Azienda As Guid = Guid.Empty
    ''' <summary>
    ''' Created on first use by Blob. Its FileStats are shared state: priViewBlobDocument loads them
    ''' from the selected blob's Note, and the open, save and preview methods read them back, so
    ''' they always describe the blob viewed or loaded last.
    ''' </summary>
    Private cBlob As clBLOBMan = Nothing
    ''' <summary>
    ''' Report previews cached by blob GUID, so each RPT resource is exported and rendered once per
    ''' form.
    ''' </summary>
    Private dicReportResourcePreview As Dictionary(Of Guid, ucPreview) = Nothing

#End Region

#Region " Form "

#Region " Construction "

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Controls.SetChildIndex(panMain, 0)
        ' Together with the call above, this puts panMain at index 0. WinForms docks controls in
        ' reverse child order, so panMain is docked last and fills the space left by barMenu and
        ' barMain.
        Me.Controls.SetChildIndex(barMain, 1)
        Me.Controls.SetChildIndex(barMenu, 2)

        ' At design time the controls built in code and the command wiring are skipped.
        ' priInitializeCommands attaches handlers to barStruttura and uEditorAnteprima, so it has
        ' to run after InitializeMoreComponent has created them.
        If Not BaseApp.DesignMode Then
            BaseApp.FixDefaultFont(Me.Controls)
            InitializeMoreComponent()
            priInitializeCommands()
        End If

    End Sub

    ''' <summary>
    ''' Builds the controls that are not in the designer file. Layout is suspended so the many
    ''' additions do not relayout one by one; any exception is logged, and the form continues with
    ''' whatever was built before it.
    ''' </summary>
    Private Sub InitializeMoreComponent()

        Me.SuspendLayout()
        Try
            Me.barStruttura = New barGenericTreeStructureEditToolStrip
            ' The structure bar shows its Tool and Edit command groups; the two layout names
            ' select the menu definitions loaded for its add and tool drop-downs.
            Me.barStruttura.CommandVisible(enGenericTreeStructureEditCommandTypes.Tool) = True
            Me.barStruttura.CommandVisible(enGenericTreeStructureEditCommandTypes.Edit) = True
            Me.barStruttura.AddMenuLayout = "FT.TREE"
            Me.barStruttura.ToolMenuLayout = "FT.TOOL"
            Me.tvStruttura = New System.Windows.Forms.TreeView
            Me.tvStruttura.BorderStyle = System.Windows.Forms.BorderStyle.None
            ' Keeps the selected node highlighted while focus is in the editors, since the detail
            ' side always reflects that node.
            Me.tvStruttura.HideSelection = False
            Me.tvStruttura.ItemHeight = 18
            Me.tvStruttura.Name = "tvStruttura"
            ' The tree uses the shared 16x16 library, and every node ImageIndex in this form is an
            ' index into that same list.
            Me.tvStruttura.ImageList = absIconManager.Current.Library(enIconSize.Size16x16)
            ' AfterSelect is the entry point of the selection chain that ends in the detail views.
            AddHandler tvStruttura.AfterSelect, AddressOf tvStruttura_AfterSelect
            Me.barTitolo = New System.Windows.Forms.ToolStrip
            Me.barTitolo.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
            Me.barTitolo.Name = "barTitolo"
            Me.barBlob = New System.Windows.Forms.ToolStrip
            Me.barBlob.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
            Me.barBlob.Name = "barBlob"
            Me.panNode = New System.Windows.Forms.SplitContainer
            Me.panNode.Name = "panNode"
            ' Horizontal split: Panel1 holds the preview and keeps a fixed height of at least 200
            ' px, while Panel2 holds the detail and keeps at least 70 px. The size of 400 is set
            ' first so that the splitter distance and both minimum sizes fit inside it.
            Me.panNode.Orientation = System.Windows.Forms.Orientation.Horizontal
            Me.panNode.Size = New System.Drawing.Size(400, 400)
            Me.panNode.SplitterDistance = 200
            Me.panNode.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
            Me.panNode.Panel1MinSize = 200
            Me.panNode.Panel2MinSize = 70
            '## CONTROLLO ANTEPRIMA
            Me.uEditorAnteprima = New UI.Controls.ucRisorsaAllegataDettagliEditor
            ' Starts read-only; the EnableControls setter switches it later. Its UserChangedText
            ' event writes the edited description back into the blob's DS column.
            Me.uEditorOggetto = New UI.Controls.ucImmagineAllegataDescrizioneEditor
            Me.uEditorOggetto.Name = "uEditorOggetto"
            Me.uEditorOggetto.EnableControls = False
            AddHandler Me.uEditorOggetto.UserChangedText, AddressOf Me.uEditorOggettoDS_UserChangedText
            ' A single RTF editor serves two places: the standalone note of a resource without a
            ' blob, and the lower pane of panNode for RTF and TXT blobs.
            rtfEditorNote = New rtfEditor
            Me.rtfEditorNote.SetChecker(BaseApp.Current.MySpellChecker)
            Me.rtfEditorNote.SetMenu(Nothing)

            ' The file-sharing label is added to the status bar with MergeAction.Insert at
            ' MergeIndex 8; the FSProfile setter later shows it or hides it.
            Me.barStatus.SuspendLayout()
            Me.panFSInfo = New System.Windows.Forms.ToolStripStatusLabel
            Me.panFSInfo.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
            Me.panFSInfo.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
            Me.panFSInfo.Image = My.Resources.Resources.FileSharings16
            Me.panFSInfo.MergeAction = System.Windows.Forms.MergeAction.Insert
            Me.panFSInfo.MergeIndex = 8
            Me.panFSInfo.Text = "File Sharing"
            Me.panFSInfo.Name = "panFileSharing"
            Me.panFSInfo.Visible = True
            Me.barStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.panFSInfo})
            Me.barStatus.ResumeLayout(True)
            Me.barStatus.PerformLayout()

            ' The main splitter receives the structure bar and the tree on its main side; the blob
            ' bar and the title bar are added to the top of its detail side.
            Me.cMainSplitExtender = New clSplitContainerExtender(Me.panMain)
            Me.cMainSplitExtender.DetailPanel.EmptyMessagePictureClickEventHandler = Nothing
            Me.cMainSplitExtender.DetailPanel.EmptyMessage = BaseApp.GetString("Nessun documento selezionato")
            Me.cMainSplitExtender.DetailPanel.EmptyMessagePicture = Nothing
            Me.cMainSplitExtender.MainPanel.Bars(DockStyle.Top).Add(Me.barStruttura)
            Me.cMainSplitExtender.MainPanel.InnerControl = Me.tvStruttura
            Me.cMainSplitExtender.DetailPanel.Bars(DockStyle.Top).Add(Me.barBlob)
            Me.cMainSplitExtender.DetailPanel.Bars(DockStyle.Top).Add(Me.barTitolo)
            ' The nested splitter shows the preview editor on its main side and an empty message
            ' while its detail has no content.
            Me.cNodeSplitExtender = New clSplitContainerExtender(Me.panNode)
            Me.cNodeSplitExtender.MainPanel.InnerControl = Me.uEditorAnteprima
            Me.cNodeSplitExtender.DetailPanel.EmptyMessage = BaseApp.GetString("Nessuna anteprima disponibile")

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            Me.ResumeLayout(False)
            Me.PerformLayout()
        End Try
    End Sub
#End Region

#Region " Proprietà "

#Region " Ambiente operativo "

#Region " Autorizzazione utente "

    ''' <summary>
    ''' Autorizzazione minima richiesta
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property AutorizzazioneMinimaRichiesta() As clAutorizzazioneUtente
        Get

            ' Computed once and cached. For the Utente and Amministratore roles, relations are
            ' loaded first so that GUIDP_Azienda and GUIDP_Progetto are known. Authorization 12374
            ' is then taken from the library and set to Consenti for the company GUID (Utente) or
            ' for the project GUID (Amministratore). Every other role gets 12305.
            If (cAutMin Is Nothing) Then
                'Se utente data entry o administrator allora lo accontentiamo con else
                If (clUtente.CurrentUser.Ruolo = enRuoliUtente.Utente Or _
                    clUtente.CurrentUser.Ruolo = enRuoliUtente.Amministratore) Then
                    MyBase.proLoadRelazioni()
                    cAutMin = clUtente.LibreriaAutorizzazioni(12374)
                    If cAutMin IsNot Nothing AndAlso (clUtente.CurrentUser.Ruolo = enRuoliUtente.Utente) Then
                        cAutMin.ValorePerGUID(GUIDP_Azienda) = enValoreAutorizzazione.Consenti
                    ElseIf cAutMin IsNot Nothing Then
                        cAutMin.ValorePerGUID(GUIDP_Progetto) = enValoreAutorizzazione.Consenti
                    End If
                Else
                    cAutMin = clUtente.LibreriaAutorizzazioni(12305)
                End If

            End If
            ' When the library returned nothing, the base class requirement is used.
            If (cAutMin Is Nothing) Then
                cAutMin = MyBase.AutorizzazioneMinimaRichiesta
            End If

            Return cAutMin

        End Get
    End Property


    Public Overrides Property AutorizzazioneUtente() As clAutorizzazioneUtente
        Get
            Return MyBase.AutorizzazioneUtente
        End Get
        Set(ByVal value As clAutorizzazioneUtente)
            ' For the Utente and Amministratore roles only, an authorization 12374 whose value for
            ' the opened object is 0 is widened to Consenti for that object when the company or
            ' project entry is 255. For example, company = 255 and object = 0 gives object =
            ' Consenti. An empty ObjectGUID is left untouched.
            If (clUtente.CurrentUser.Ruolo = enRuoliUtente.Amministratore Or _
                clUtente.CurrentUser.Ruolo = enRuoliUtente.Utente) Then
                ' questo codice serve a gestire i casi particolari dell'utente data entry che deve avere la gestione di azienda in lettura/scrittura
                If (value.ID = 12374 AndAlso value.ValorePerGUID(Parameters.ObjectGUID) = 0) Then
                    MyBase.proLoadRelazioni()
                    If (value.ValorePerGUID(GUIDP_Azienda) = 255 Or _
                        value.ValorePerGUID(GUIDP_Progetto) = 255) AndAlso (Parameters.ObjectGUID <> Guid.Empty) Then
                        value.ValorePerGUID(Parameters.ObjectGUID) = enValoreAutorizzazione.Consenti
                    End If
                End If
            End If
            MyBase.AutorizzazioneUtente = value
        End Set
    End Property

    ''' <summary>
    ''' For authorization 12374, editing is enabled when any one of the company, project or object
    ''' entries equals 255, and disabled otherwise; every other authorization follows the base
    ''' rules.
    ''' </summary>
    Public Overrides Sub AbilitaControlli()
        Dim cAut As clAutorizzazioneUtente = Me.AutorizzazioneUtente
        If (cAut.ID = 12374) Then
            If (cAut.ValorePerGUID(GUIDP_Azienda) = 255 Or _
                cAut.ValorePerGUID(GUIDP_Progetto) = 255 Or _
                cAut.ValorePerGUID(Parameters.ObjectGUID) = 255) Then
                Me.EnableControls = True
            Else
                Me.EnableControls = False
            End If
        Else
            MyBase.AbilitaControlli()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' The form may open only when the event manager's database revision check for 52 passes.
    ''' </summary>
    Public Overrides Function ControllaCondizioni() As Boolean

        Return BaseApp.Current.EventMan.DBRevisionCheck(52)

    End Function

#End Region

#Region " Funzionalità MultiUtente "

    ''' <summary>
    ''' Drops the cached minimum authorization so that it is computed again for the user now in
    ''' effect.
    ''' </summary>
    Protected Overrides Sub InitializeMultiUser()
        MyBase.InitializeMultiUser()
        Me.cAutMin = Nothing
    End Sub

#End Region

#Region " Funzionalità di editing "

    ''' <summary>
    ''' Copy works on the attached resource only, so a selected node is not enough: the tree must
    ''' have focus and both a document and its resource row must be selected.
    ''' </summary>
    Public ReadOnly Property CanCopy() As Boolean Implements ISupportsEdit.CanCopy

        Get
            Return Me.tvStruttura.Focused _
                    AndAlso Not Me.tvStruttura.SelectedNode Is Nothing _
                    AndAlso Not Me.SelectedDocument Is Nothing _
                    AndAlso Not Me.SelectedExternalDocument Is Nothing
        End Get

    End Property

    ''' <summary>
    ''' Same conditions as CanCopy, plus EnableControls, because Cut also deletes the resource.
    ''' </summary>
    Public ReadOnly Property CanCut() As Boolean Implements ISupportsEdit.CanCut

        Get
            Return Me.tvStruttura.Focused _
                    AndAlso Not Me.tvStruttura.SelectedNode Is Nothing _
                    AndAlso Not Me.SelectedDocument Is Nothing _
                    AndAlso Me.EnableControls _
                    AndAlso Not Me.SelectedExternalDocument Is Nothing
        End Get

    End Property

    ''' <summary>
    ''' A user node can always be deleted as a whole node. A system node qualifies only when it has
    ''' a resource, and Delete then removes that resource instead of the node.
    ''' </summary>
    Public ReadOnly Property CanDelete() As Boolean Implements ISupportsEdit.CanDelete

        Get
            Return Me.tvStruttura.Focused _
                    AndAlso Not Me.tvStruttura.SelectedNode Is Nothing _
                    AndAlso Not Me.SelectedDocument Is Nothing _
                    AndAlso Me.EnableControls _
                    AndAlso ((Not Me.IsSelectedDocumentSystem) OrElse (Not Me.SelectedExternalDocument Is Nothing))
        End Get

    End Property

    ''' <summary>
    ''' The resource format is checked before the document format. An exception from clipboard
    ''' access is logged and yields False.
    ''' </summary>
    Public ReadOnly Property CanPaste() As Boolean Implements ISupportsEdit.CanPaste

        Get
            Dim boRes As Boolean = False
            If Not Me.EnableControls Or Not Me.tvStruttura.Focused Then
                boRes = False
            Else
                Try
                    If Clipboard.ContainsData(CLIPFORMATRESX) Then
                        boRes = Not Me.tvStruttura.SelectedNode Is Nothing
                    Else
                        If Clipboard.ContainsData(CLIPFORMATDOCS) Then
                            boRes = Not Me.tvStruttura.SelectedNode Is Nothing
                        End If
                    End If
                Catch ex As Exception
                    BaseApp.Current.GlobalLogger.Append(ex)
                End Try
            End If
            Return boRes
        End Get

    End Property

    ''' <summary>
    ''' No undo, redo, select-all or properties support: these flags stay False and the matching
    ''' methods do nothing.
    ''' </summary>
    Public ReadOnly Property CanRedo() As Boolean Implements ISupportsEdit.CanRedo

        Get
            Return False
        End Get

    End Property

    Public ReadOnly Property CanSelectAll() As Boolean Implements ISupportsEdit.CanSelectAll

        Get
            Return False
        End Get

    End Property

    Public ReadOnly Property CanShowProperties() As Boolean Implements ISupportsEdit.CanShowProperties

        Get
            Return False
        End Get

    End Property

    Public ReadOnly Property CanUndo() As Boolean Implements ISupportsEdit.CanUndo

        Get
            Return False
        End Get

    End Property

    ''' <summary>
    ''' Proprietà di sola lettura che indica se nella finestra di lavoro corrente
    ''' sia possibile effettuare un'operazione di <b>Redo</b> dell' ultima azione compiuta. 
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public ReadOnly Property RedoVisible() As Boolean Implements ISupportsEdit.RedoVisible

        Get
            Return False
        End Get

    End Property

    ''' <summary>
    ''' Proprietà di sola lettura che indica se nella finestra di lavoro corrente
    ''' sia possibile effettuare un'operazione di <b>Undo</b> dell' ultima azione compiuta. 
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public ReadOnly Property UndoVisible() As Boolean Implements ISupportsEdit.UndoVisible

        Get
            Return False
        End Get

    End Property

    ''' <summary>
    ''' Copia negli appunti la risorsa allegata selezionata.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Copy() Implements ISupportsEdit.Copy

        ' One message is reported in Finally: the success text with severity None, or the failure
        ' text with severity Critical. An empty message means nothing is logged.
        Dim sUserMessage As String = String.Empty
        Dim eSeverity As enGlobalLoggerSeverity = enGlobalLoggerSeverity.None

        Try

            If Me.CanCopy Then

                ' Rows are imported into a new dataset, so the clipboard payload carries its own
                ' copies and does not keep a link to the form's dataset.
                Dim dObj As DataObject = New DataObject()
                Dim dsSource As cemfuDataSet
                dsSource = DirectCast(ConsumerDataSource, cemfuDataSet)
                Dim dsClip As cemfuDataSet = New cemfuDataSet
                Dim sKey As String = CLIPFORMATRESX
                ' Rows already marked Deleted are skipped, and the blob is copied only together
                ' with its resource row.
                If Not Me.SelectedExternalDocument Is Nothing _
                        AndAlso Not Me.SelectedExternalDocument.RowState = DataRowState.Deleted Then
                    dsClip.docFTEsterno.ImportRow(Me.SelectedExternalDocument)
                    If Not Me.SelectedBlobDocument Is Nothing _
                            AndAlso Not Me.SelectedBlobDocument.RowState = DataRowState.Deleted Then
                        dsClip.fraBLOB.ImportRow(Me.SelectedBlobDocument)
                        sUserMessage = BaseApp.GetString("La risorsa allegata selezionata è stata copiata negli appunti di Windows")
                    End If
                End If
                ' Stored under CLIPFORMATRESX with autoConvert False; Paste reads it back with
                ' GetData and casts it to the same dataset type.
                dObj.SetData(sKey, False, dsClip)
                Clipboard.SetDataObject(dObj)
            End If

        Catch ex As Exception

            BaseApp.Current.GlobalLogger.Append(ex)
            eSeverity = enGlobalLoggerSeverity.Critical
            sUserMessage = BaseApp.GetString("Non è stato possibile copiare l'elemento negli appunti di Windows")

        Finally
            If Not String.IsNullOrEmpty(sUserMessage) Then
                BaseApp.Current.GlobalLogger.AppendLine("Indicate", eSeverity, sUserMessage)
            End If

        End Try

    End Sub

    Public Sub Cut() Implements ISupportsEdit.Cut

        ' Asks for confirmation through event 12373. On Yes the resource is copied first and then
        ' deleted with a preset Yes, so the user is not asked a second time.
        If Me.CanCut Then

            Dim sCI As String = If(Me.SelectedDocument.IsCINull, String.Empty, Me.SelectedDocument.CI)
            Dim sTitolo As String = If(Me.SelectedDocument.IsTitoloNull, String.Empty, Me.SelectedDocument.Titolo)
            Dim sNodeText As String
            If String.IsNullOrEmpty(sCI) OrElse String.IsNullOrEmpty(sTitolo) Then
                sNodeText = sCI & sTitolo
            Else
                sNodeText = String.Format("{0} - {1}", sCI, sTitolo)
            End If
            If BaseApp.Current.EventMan.Generate(12373, New String() {}) Then
                If BaseApp.Current.EventMan.Display() = enMsgBoxResult.Yes Then
                    Dim boRes As Boolean = False
                    Copy()
                    ' Poi rimuovo tutto
                    Using New clWaitCursor
                        boRes = priDelResource(Me.SelectedExternalDocument, enMsgBoxResult.Yes)
                    End Using
                    ' On failure the event left pending by the deletion is displayed.
                    If boRes Then
                        ' Assigning SelectedDocument to itself runs its setter again, so
                        ' priViewDocument reloads every pane from the dataset; the same idiom is
                        ' used after each resource change in this form.
                        Me.SelectedDocument = Me.SelectedDocument
                    Else
                        BaseApp.Current.EventMan.Display()
                    End If
                End If
            End If
        End If
    End Sub

    Public Sub Delete() Implements ISupportsEdit.Delete

        If Me.CanDelete Then
            ' User nodes are deleted together with their subtree, after the node text is shown in
            ' confirmation event 12370.
            If Not Me.IsSelectedDocumentSystem Then
                Dim sCI As String = If(Me.SelectedDocument.IsCINull, String.Empty, Me.SelectedDocument.CI)
                Dim sTitolo As String = If(Me.SelectedDocument.IsTitoloNull, String.Empty, Me.SelectedDocument.Titolo)
                Dim sNodeText As String
                ' Text is "CI - Titolo" when both are present, otherwise whichever one exists; for
                ' example CI "A1" with no title gives "A1".
                If Not String.IsNullOrEmpty(sCI) AndAlso Not String.IsNullOrEmpty(sTitolo) Then
                    sNodeText = String.Format("{0} - {1}", sCI, sTitolo)
                Else
                    sNodeText = sCI & sTitolo
                End If
                If BaseApp.Current.EventMan.Generate(12370, New String() {sNodeText}) Then
                    ' priDelNodeDS runs before Remove because it is given the selected node, and
                    ' after Remove the selection moves elsewhere. It deletes children first,
                    ' together with each one's resources, and then the node's own row.
                    If BaseApp.Current.EventMan.Display() = enMsgBoxResult.Yes Then
                        'Cancello ricorsivamente i nodi figli
                        priDelNodeDS(DirectCast(Me.tvStruttura.SelectedNode, clNodoFT))
                        ' Cancello il nodo sull'albero
                        Me.tvStruttura.SelectedNode.Remove()
                        Me.tvStruttura.SelectedNode = If(Me.tvStruttura.SelectedNode Is Nothing, Nothing, Me.tvStruttura.SelectedNode)
                        ' A structural change is flagged so that isModi reports unsaved work.
                        Me.IsTreeModi = True
                    End If
                End If
            Else
                ' On a system node only the attached resource is removed, and the default Cancel
                ' answer makes priDelResource ask the user first.
                If Me.priDelResource(Me.SelectedExternalDocument) Then
                    Me.SelectedDocument = Me.SelectedDocument
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Incolla nella finestra corrente la risorsa presente negli appunti.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Paste() Implements ISupportsEdit.Paste

        ' Reports one message in Finally, in the same way as Copy.
        Dim sUserMessage As String = String.Empty
        Dim eSeverity As enGlobalLoggerSeverity = enGlobalLoggerSeverity.None

        Try
            If Me.CanPaste Then
                Dim dsClip As cemfuDataSet
                dsClip = Nothing
                Dim dsDest As cemfuDataSet
                dsDest = DirectCast(ConsumerDataSource, cemfuDataSet)
                If Clipboard.ContainsData(CLIPFORMATRESX) Then
                    dsClip = DirectCast(Clipboard.GetData(CLIPFORMATRESX), cemfuDataSet)
                    ' Only the first resource row of the clipboard dataset is used.
                    If dsClip.docFTEsterno.Rows.Count <> 0 Then
                        Dim Row As cemfuDataSet.docFTEsternoRow = DirectCast(dsClip.docFTEsterno.Rows(0), cemfuDataSet.docFTEsternoRow)
                        ' Replacing a resource already attached needs the user's confirmation; the
                        ' old one is then deleted with a preset Yes.
                        If priCheckNewResourceConditions() Then
                            Dim blnSuccess As Boolean = True
                            If Not Me.SelectedExternalDocument Is Nothing Then
                                blnSuccess = Me.priDelResource(Me.SelectedExternalDocument, enMsgBoxResult.Yes)
                            End If
                            If blnSuccess Then
                                Dim gGUIDF_fraBLOB As Guid = Guid.Empty
                                ' The blob row is taken through the relation inside the clipboard
                                ' dataset, before any GUID is changed.
                                Dim rowBlob As cemfuDataSet.fraBLOBRow = Row.fraBLOBRow
                                If Not rowBlob Is Nothing Then
                                    ' The pasted blob gets a fresh GUID so it cannot collide with
                                    ' its source, which may still be in the form's dataset.
                                    gGUIDF_fraBLOB = Guid.NewGuid
                                    rowBlob.GUID = gGUIDF_fraBLOB
                                    ' SetAdded only works on an Unchanged row, hence AcceptChanges
                                    ' first; the Added state makes the next update insert the row.
                                    rowBlob.AcceptChanges()
                                    rowBlob.SetAdded()
                                    'importo sul dataset della form corrente
                                    dsDest.fraBLOB.ImportRow(rowBlob)
                                End If
                                ' The resource row takes the GUID of the target document: a
                                ' document and its resource share one key, and priViewDocument
                                ' finds the resource through FindByGUID on that key.
                                Row.GUID = Me.SelectedDocument.GUID
                                ' The resource is linked to the new blob, or left with no blob,
                                ' which makes it a plain note.
                                If gGUIDF_fraBLOB <> Guid.Empty Then
                                    Row.GUIDF_fraBLOB = gGUIDF_fraBLOB
                                Else
                                    Row.SetGUIDF_fraBLOBNull()
                                End If
                                ' Same AcceptChanges and SetAdded sequence as for the blob, so the
                                ' row is imported as an insert.
                                Row.AcceptChanges()
                                Row.SetAdded()

                                dsDest.docFTEsterno.ImportRow(Row)

                                sUserMessage = BaseApp.GetString("La risorsa allegata è stata incollata dagli appunti di Windows")
                                ' Refreshes the panes so that the pasted resource is shown.
                                Me.SelectedDocument = Me.SelectedDocument
                            End If

                        End If

                    End If
                Else
                    If Clipboard.ContainsData(CLIPFORMATDOCS) Then
                        dsClip = DirectCast(Clipboard.GetData(CLIPFORMATDOCS), cemfuDataSet)
                    End If
                End If

            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            eSeverity = enGlobalLoggerSeverity.Critical
            sUserMessage = BaseApp.GetString("Non è stato possibile incollare l'elemento dagli appunti di Windows")

        Finally
            If Not String.IsNullOrEmpty(sUserMessage) Then
                BaseApp.Current.GlobalLogger.AppendLine("Indicate", eSeverity, sUserMessage)
            End If
        End Try

    End Sub

    Public Sub Redo() Implements ISupportsEdit.Redo
        'do nothing
    End Sub

    Public Sub SelectAll() Implements ISupportsEdit.SelectAll
        'do nothing
    End Sub

    Public Sub ShowProperties() Implements ISupportsEdit.ShowProperties
        'do nothing
    End Sub

    Public Sub Undo() Implements ISupportsEdit.Undo
        'do nothing
    End Sub

#End Region

#Region " Inizializzazione "

    ''' <summary>
    ''' A new empty dataset is assigned before the base Init runs. The dedicated profile for
    ''' technical-file resources is preferred, the generic profile is next, and without either one
    ''' resources stay in the dataset.
    ''' </summary>
    Public Overrides Function Init() As Boolean

        MyBase.ConsumerDataSource = New cemfuDataSet

        If clFileSharingConnectionManager.RisorseFTAllegate.Enabled Then
            Me.FSProfile = clFileSharingConnectionManager.RisorseFTAllegate
        ElseIf clFileSharingConnectionManager.Generico.Enabled Then
            Me.FSProfile = clFileSharingConnectionManager.Generico
        Else
            Me.FSProfile = Nothing
        End If
        Return MyBase.Init()
    End Function

#End Region

#Region " Attivazione "

    Public Overrides Function ActivateWithParameters(ByVal args As OpenDocFormEventArgs) As Boolean

        Dim ObjKey As Object = Nothing
        Try
            ' Acts only after data are synchronized. Nodes are found through their Name, which
            ' priGetDS and AggiungiNodo set to the GUID string; the search covers all levels.
            If isSync Then
                If args.Parameters.TryGetValue(enDefaultParameters.SelectNode.ToString, ObjKey) AndAlso _
                        Not ObjKey Is Nothing AndAlso _
                        TypeOf ObjKey Is Guid Then
                    Dim gGUID As Guid = CType(ObjKey, Guid)
                    If gGUID <> Guid.Empty Then
                        Dim nNodes() As TreeNode
                        Using New clWaitCursor
                            nNodes = Me.tvStruttura.Nodes.Find(gGUID.ToString, True)
                            ' Each match is expanded, scrolled into view and selected in turn, so
                            ' with several matches the last one stays selected.
                            For Each nNode As TreeNode In nNodes
                                If Not nNode Is Nothing Then
                                    nNode.Expand()
                                    nNode.EnsureVisible()
                                    Me.tvStruttura.SelectedNode = nNode
                                End If
                            Next
                        End Using
                    End If
                End If
            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return False

    End Function

#End Region

#Region " Proprietà reimplementate "

    ''' <summary>
    ''' Configuration and path used by the base class to create its data factory.
    ''' </summary>
    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Protected Overrides ReadOnly Property FactoryConfiguration() As String
        Get
            Return "cemfu.sqlclient"
        End Get
    End Property

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Protected Overrides ReadOnly Property FactoryDataPath() As String
        Get
            Return My.Application.Info.DirectoryPath
        End Get
    End Property

    ''' <summary>
    ''' Main table of the form; eAfterSync also uses this name as the prefix of the report class
    ''' filter.
    ''' </summary>
    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides ReadOnly Property DataMemberTable() As String
        Get
            Return "FascicoloTecnico"
        End Get
    End Property

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Default Public Overrides Property ExtraParameters(ByVal sKey As String) As Object
        Get
            Return MyBase.ExtraParameters(sKey)
        End Get
        Set(ByVal value As Object)
            ' The value is always stored. It is then routed to GUIDP_Progetto for the key "GUIDP"
            ' or to GUIDP_Azienda for the key "GUIDP_AZIENDA" only when it is a Guid, or text that
            ' parses as one, and is not empty; both values feed the authorization checks.
            MyBase.ExtraParameters(sKey) = value
            If Not value Is Nothing Then
                ' A non-Guid value starts as Guid.Empty and is then tried as text, so a GUID held
                ' in a string is accepted as well.
                Dim gValue As Guid = If(TypeOf value Is Guid, DirectCast(value, Guid), Guid.Empty)
                If gValue = Guid.Empty AndAlso Not Guid.TryParse(value.ToString, gValue) Then
                    gValue = Guid.Empty
                End If
                If gValue <> Guid.Empty Then
                    Select Case sKey
                        Case "GUIDP"
                            Me.GUIDP_Progetto = gValue
                        Case "GUIDP_AZIENDA"
                            Me.GUIDP_Azienda = gValue
                    End Select
                End If
            End If
        End Set
    End Property

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property CI() As String
        Get
            Dim sRes As String
            ' The explicit code wins; otherwise the base CI for "Macchina" is used. The result
            ' appears in the title, the tool tip and the event messages.
            If Not String.IsNullOrEmpty(sCI) Then
                sRes = sCI
            Else
                sRes = Me.CI("Macchina")
            End If
            Return sRes
        End Get
        Protected Set(ByVal value As String)
            sCI = value
        End Set
    End Property

    ''' <summary>
    ''' Title is "&lt;CI&gt; (label)". The file type comes from SelectedFT's Tipo in upper case and
    ''' defaults to FT2; "FT3" selects the DT label and any other type selects FT. For example Tipo
    ''' "ft3" gives "&lt;CI&gt; (DT)".
    ''' </summary>
    Protected Overrides Sub proUpdateTitle()
        Dim sTitle As String = "{0} ({1})"
        Dim sTipoFascicolo As String = "FT2"
        If Not Me.SelectedFT Is Nothing Then
            sTipoFascicolo = If(Me.SelectedFT.IsTipoNull, sTipoFascicolo, Me.SelectedFT.Tipo.ToUpperInvariant)
        End If
        If sTipoFascicolo = "FT3" Then
            sTitle = String.Format(sTitle, Me.CI, BaseApp.GetString("DT"))
            Me.ToolTipText = BaseApp.GetStringFormat("Documentazione tecnica della macchina '{0}'", Me.CI)
        Else
            sTitle = String.Format(sTitle, Me.CI, BaseApp.GetString("FT"))
            Me.ToolTipText = BaseApp.GetStringFormat("Fascicolo tecnico della macchina '{0}'", Me.CI)
        End If
        Me.Text = sTitle
        Me.TabText = sTitle
    End Sub

    ''' <summary>
    ''' With a document selected, the window manager is asked to reveal that FascicoloTecnico row by
    ''' GUID; otherwise the base behaviour applies. An exception is logged and yields False.
    ''' </summary>
    Protected Overrides Function proEnsureVisibleInTree() As Boolean
        Dim boRes As Boolean = False
        Try
            If Not Me.SelectedDocument Is Nothing Then
                boRes = Global.Jallavik.Framework.UI.FormManager.FormManager(Of Global.Jallavik.Macchine.Core.WinManager.WinManager).Current.EnsureVisibleInTree("FascicoloTecnico", Me.SelectedDocument.GUID, False, False)
            Else
                boRes = MyBase.proEnsureVisibleInTree()
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return boRes
    End Function

    Protected Overrides Function proERRUnsaved() As Boolean
        Return BaseApp.Current.EventMan.Generate(12450, Me.CI)
    End Function

    ''' <summary>
    ''' Event chosen by the failure: no exception raises 12445, a DBConcurrencyException raises
    ''' 12447, and any other exception raises 12446, each with the CI.
    ''' </summary>
    Protected Overrides Function proErrUpdateItem(ByVal ex As Exception) As Boolean
        Dim boRes As Boolean
        If ex Is Nothing Then
            boRes = BaseApp.Current.EventMan.Generate(12445, Me.CI)
        ElseIf TypeOf ex Is DBConcurrencyException Then
            boRes = BaseApp.Current.EventMan.Generate(12447, ex, Me.CI)
        Else
            boRes = BaseApp.Current.EventMan.Generate(12446, ex, Me.CI)
        End If
        Return boRes
    End Function

    ''' <summary>
    ''' Each editor is checked for Nothing because the setter may run before they have been built.
    ''' Disabling forces the code and title boxes to read-only; enabling leaves them alone, because
    ''' priViewDocument decides per document whether they may be edited.
    ''' </summary>
    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property EnableControls() As Boolean
        Get
            Return boEnableControls
        End Get
        Set(ByVal value As Boolean)
            boEnableControls = value
            If Not Me.uEditorOggetto Is Nothing Then
                Me.uEditorOggetto.EnableControls = value
            End If
            If Not Me.rtfEditorNote Is Nothing Then
                Me.rtfEditorNote.ReadOnlyText = Not value
            End If
            If Not Me.uEditorAnteprima Is Nothing Then
                Me.uEditorAnteprima.EnableControls = value
            End If
            If Not value AndAlso Not Me.txtCodice Is Nothing Then
                Me.txtCodice.ReadOnly = True
            End If
            If Not value AndAlso Not Me.txtTitolo Is Nothing Then
                Me.txtTitolo.ReadOnly = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' A form opened with Parameters is never new; the setter still passes its value to the base
    ''' class.
    ''' </summary>
    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property isNew() As Boolean
        Get
            Dim boRes As Boolean = True
            If Not Me.Parameters Is Nothing Then
                boRes = False
            End If
            Return boRes
        End Get
        Set(ByVal value As Boolean)
            MyBase.isNew = value
        End Set
    End Property

    ''' <summary>
    ''' Tree-only changes count as unsaved work alongside the base flag.
    ''' </summary>
    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overrides Property isModi() As Boolean
        Get
            Return MyBase.isModi Or Me.IsTreeModi
        End Get
        Protected Set(ByVal value As Boolean)
            MyBase.isModi = value
        End Set
    End Property

#End Region

#Region " Comandi "

    ''' <summary>
    ''' Only a changed mask touches the bar. Each button is looked up by its Name and skipped when
    ''' the loaded layout does not define it. For example, a value of 10 (Open Or Delete) enables
    ''' Open and Delete and disables New, Save, OpenOriginal and Download.
    ''' </summary>
    Protected Overridable Property EnabledResourceCommands() As enResourceCommands
        Get
            Return iEnabledResourceCommands
        End Get
        Set(ByVal value As enResourceCommands)
            If value <> iEnabledResourceCommands Then
                If Me.barBlob.Items.ContainsKey("buResourceNew") Then
                    Me.barBlob.Items("buResourceNew").Enabled = value.HasFlag(enResourceCommands.[New])
                End If
                If Me.barBlob.Items.ContainsKey("buResourceOpen") Then
                    Me.barBlob.Items("buResourceOpen").Enabled = value.HasFlag(enResourceCommands.Open)
                End If
                If Me.barBlob.Items.ContainsKey("buResourceSave") Then
                    Me.barBlob.Items("buResourceSave").Enabled = value.HasFlag(enResourceCommands.Save)
                End If
                If Me.barBlob.Items.ContainsKey("buResourceDelete") Then
                    Me.barBlob.Items("buResourceDelete").Enabled = value.HasFlag(enResourceCommands.Delete)
                End If
                If Me.barBlob.Items.ContainsKey("mnuOpenResourceOriginalRO") Then
                    Me.barBlob.Items("mnuOpenResourceOriginalRO").Enabled = value.HasFlag(enResourceCommands.OpenOriginal)
                End If
                If Me.barBlob.Items.ContainsKey("buResourceDownload") Then
                    Me.barBlob.Items("buResourceDownload").Enabled = value.HasFlag(enResourceCommands.Download)
                End If
                iEnabledResourceCommands = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same logic as EnabledResourceCommands, applied to Visible.
    ''' </summary>
    Protected Overridable Property VisibleResourceCommands() As enResourceCommands
        Get
            Return iVisibleResourceCommands
        End Get
        Set(ByVal value As enResourceCommands)
            If value <> iVisibleResourceCommands Then
                If Me.barBlob.Items.ContainsKey("buResourceNew") Then
                    Me.barBlob.Items("buResourceNew").Visible = value.HasFlag(enResourceCommands.[New])
                End If
                If Me.barBlob.Items.ContainsKey("buResourceOpen") Then
                    Me.barBlob.Items("buResourceOpen").Visible = value.HasFlag(enResourceCommands.Open)
                End If
                If Me.barBlob.Items.ContainsKey("buResourceSave") Then
                    Me.barBlob.Items("buResourceSave").Visible = value.HasFlag(enResourceCommands.Save)
                End If
                If Me.barBlob.Items.ContainsKey("buResourceDelete") Then
                    Me.barBlob.Items("buResourceDelete").Visible = value.HasFlag(enResourceCommands.Delete)
                End If
                If Me.barBlob.Items.ContainsKey("mnuOpenResourceOriginalRO") Then
                    Me.barBlob.Items("mnuOpenResourceOriginalRO").Visible = value.HasFlag(enResourceCommands.OpenOriginal)
                End If
                If Me.barBlob.Items.ContainsKey("buResourceDownload") Then
                    Me.barBlob.Items("buResourceDownload").Visible = value.HasFlag(enResourceCommands.Download)
                End If
                iVisibleResourceCommands = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' e.Value holds an enGenericTreeStructureEditCommandTypes value as a number; one USR node is
    ''' added at that position. Any exception cancels the command, and the False result makes the
    ''' dispatcher display the pending event.
    ''' </summary>
    Protected Overridable Function OnExecuteAddDocumentoCommand(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs) As Boolean
        Dim boRes As Boolean = False
        Try
            AggiungiNodo(1, False, CType(CInt(e.Value), enGenericTreeStructureEditCommandTypes))
            boRes = True
        Catch ex As Exception
            boRes = False
            e.Cancel = True
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return boRes
    End Function

    ''' <summary>
    ''' Same as the document command but creates one CAP node.
    ''' </summary>
    Protected Overridable Function OnExecuteAddCapitoloCommand(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs) As Boolean
        Dim boRes As Boolean = False
        Try
            AggiungiNodo(1, True, CType(CInt(e.Value), enGenericTreeStructureEditCommandTypes))
            boRes = True
        Catch ex As Exception
            boRes = False
            e.Cancel = True
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return boRes
    End Function

    Protected Overridable Function OnExecuteToolCommand(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs) As Boolean
        Dim boRes As Boolean = False
        Try
            ' "HID" toggles Stato between HID and CRE, with a null Stato read as CRE: Stato HID
            ' becomes CRE, and CRE or null becomes HID. Any other value is written into Tipo.
            If e.Value = "HID" Then
                If Not Me.SelectedDocument Is Nothing Then
                    Dim sStato As String = If(Me.SelectedDocument.IsStatoNull, "CRE", Me.SelectedDocument.Stato)
                    If sStato = e.Value Then
                        sStato = "CRE"
                    Else
                        sStato = CStr(e.Value)
                    End If
                    boRes = priEditDocument(Me.SelectedDocument, "Stato", sStato)
                End If
            Else
                boRes = priEditDocument(Me.SelectedDocument, "Tipo", e.Value)
            End If
            ' Each successful edit copies the row's values back into the tree node, so its icon,
            ' text and strike-through follow.
            If boRes Then
                priRefreshSelectedNode()
            End If
        Catch ex As Exception
            boRes = False
            e.Cancel = True
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return boRes
    End Function

    Protected Overridable Function OnExecuteMoveTreeNodeCommand(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs) As Boolean
        Dim boRes As Boolean = False
        Try
            ' The After flag moves the node forward and its absence moves it back; the Nest flag
            ' changes the level instead of the position.
            Dim iType As enGenericTreeStructureEditCommandTypes = CType(CInt(e.Value), enGenericTreeStructureEditCommandTypes)
            SpostaNodo(DirectCast(Me.tvStruttura.SelectedNode, clNodoFT), _
                       iType.HasFlag(enGenericTreeStructureEditCommandTypes.After), _
                       iType.HasFlag(enGenericTreeStructureEditCommandTypes.Nest))
            boRes = True
        Catch ex As Exception
            boRes = False
            e.Cancel = True
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return boRes
    End Function

    Protected Overridable Function OnExecuteAddRisorsaCommand(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs) As Boolean
        Dim boRes As Boolean = False
        Try
            ' e.Value is the resource type, for example "PIC". A returned row becomes the selected
            ' resource, which refreshes the panes; Nothing clears the selection.
            Dim rowExtDoc As cemfuDataSet.docFTEsternoRow = priNewResource(e.Value.ToString)
            If Not rowExtDoc Is Nothing Then
                Me.SelectedExternalDocument = rowExtDoc
                boRes = True
            Else
                Me.SelectedExternalDocument = Nothing
                boRes = False
            End If
        Catch ex As Exception
            boRes = False
            e.Cancel = True
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return boRes
    End Function

    Protected Overridable Function OnExecuteRisorsaCommand(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs) As Boolean
        Dim boRes As Boolean = False
        Try
            If Not e.Value Is Nothing AndAlso IsNumeric(e.Value) Then
                Dim iCommand As Integer = CInt(e.Value)
                ' Codes below 10 create notes: 1 is a blank note, 2 imports the note from a file
                ' and 3 copies the text of the selected blob; any other code below 10 keeps the
                ' current resource. Non-numeric values return False.
                If iCommand < 10 Then
                    Dim rowExtDoc As cemfuDataSet.docFTEsternoRow = Me.SelectedExternalDocument
                    Select Case iCommand
                        Case 1
                            rowExtDoc = priNewNote(False)
                        Case 2
                            rowExtDoc = priNewNote(True)
                        Case 3
                            rowExtDoc = priNewNote(Me.SelectedBlobDocument)
                    End Select
                    If Not rowExtDoc Is Nothing Then
                        Me.SelectedExternalDocument = rowExtDoc
                        boRes = True
                    Else
                        Me.SelectedExternalDocument = Nothing
                        boRes = False
                    End If
                Else
                    ' 10 and 11 save the resource to a file, 12 deletes it after asking and
                    ' refreshes the view, and any other code counts as success without doing
                    ' anything.
                    Select Case iCommand
                        Case 10, 11
                            boRes = priSaveObjectToFile(Me.SelectedExternalDocument, Me.SelectedBlobDocument)
                        Case 12
                            If priDelResource(Me.SelectedExternalDocument) Then
                                boRes = True
                                Me.SelectedDocument = Me.SelectedDocument
                            End If
                        Case Else
                            boRes = True
                    End Select
                End If
            End If
        Catch ex As Exception
            boRes = False
            e.Cancel = True
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return boRes
    End Function

    ''' <summary>
    ''' 1 opens read-only, 2 opens for editing, 3 opens the original file on disk, 4 edits with the
    ''' "openas" verb, and 5 opens read-only with the "printto" verb.
    ''' </summary>
    Protected Overridable Function OnExecuteOpenRisorsaCommand(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs) As Boolean
        Dim boRes As Boolean = False
        Try
            If Not e.Value Is Nothing AndAlso IsNumeric(e.Value) Then
                Select Case CInt(e.Value)
                    Case 1
                        boRes = priOpenResource(True, False)
                    Case 2
                        boRes = priOpenResource(False, False)
                    Case 3
                        boRes = priOpenResourceOriginal()
                    Case 4
                        boRes = priOpenResource(False, True)
                    Case 5
                        ' A string second argument selects the overload that takes a verb
                        ' directly, so this case does not get the notepad fallback.
                        boRes = priOpenResource(True, "printto")
                End Select
            End If
        Catch ex As Exception
            boRes = False
            e.Cancel = True
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return boRes
    End Function

    Private Sub frmDocFT2_DropDownOpeningUICommand(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs)
        If Not e.Managed Then
            e.Managed = True
            Select Case e.Name
                Case "buResourceNew"
            End Select
        End If
    End Sub

    Private Sub frmDocFT2_ExecuteUICommand(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs)
        ' The first handler that marks e.Managed keeps the command. Names are routed by prefix; a
        ' name matching none leaves Managed False so another handler may take it, and a False
        ' result displays the pending event and cancels the command.
        If Not e.Managed Then
            Dim boRes As Boolean = True
            e.Managed = True
            If e.Name.StartsWith("mnuAddUSR") Then
                boRes = OnExecuteAddDocumentoCommand(sender, e)
            ElseIf e.Name.StartsWith("mnuAddCAP") Then
                boRes = OnExecuteAddCapitoloCommand(sender, e)
            ElseIf e.Name.StartsWith("mnuAddModels") Then
                If Not Me.FTModelliForm.Visible Then
                    Me.FTModelliForm.Show(Me)
                Else
                    Me.FTModelliForm.Focus()
                End If
            ElseIf e.Name.StartsWith("mnuTool") Then
                boRes = OnExecuteToolCommand(sender, e)
            ElseIf e.Name.StartsWith("buTreeMove") Then
                boRes = OnExecuteMoveTreeNodeCommand(sender, e)
            ElseIf e.Name.StartsWith("mnuAddResource") Then
                boRes = OnExecuteAddRisorsaCommand(sender, e)
            ElseIf e.Name.StartsWith("mnuResource") OrElse e.Name.StartsWith("buResource") Then
                boRes = OnExecuteRisorsaCommand(sender, e)
            ElseIf e.Name.StartsWith("mnuOpenResource") Then
                boRes = OnExecuteOpenRisorsaCommand(sender, e)
            ElseIf e.Name = "labPreviewDefault" Then
                ' The preview flag travels as the text "True" or "False" and is read back with
                ' CBool; "labPreviewDefault" generates the preview automatically, and
                ' "labPreviewCustom" asks for a picture.
                boRes = priEditResourcePreview(Me.SelectedBlobDocument, CStr(True))
            ElseIf e.Name = "labPreviewCustom" Then
                boRes = priEditResourcePreview(Me.SelectedBlobDocument, CStr(False))
            Else
                e.Managed = False
            End If
            If Not boRes Then
                BaseApp.Current.EventMan.Display()
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Detaches exactly the handlers that priInitializeCommands attached, this handler included.
    ''' </summary>
    Private Sub frmDocFT2_FormClosed_Commands(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        RemoveHandler DropDownOpeningUICommand, AddressOf Me.frmDocFT2_DropDownOpeningUICommand
        RemoveHandler ExecuteUICommand, AddressOf Me.frmDocFT2_ExecuteUICommand
        RemoveHandler Me.barStruttura.RefreshingCommand, AddressOf Me.barStruttura_RefreshingCommand
        RemoveHandler Me.barStruttura.ExecuteUICommand, AddressOf Me.frmDocFT2_ExecuteUICommand
        RemoveHandler Me.uEditorAnteprima.ExecuteUICommand, AddressOf Me.frmDocFT2_ExecuteUICommand
        RemoveHandler Me.FormClosed, AddressOf Me.frmDocFT2_FormClosed_Commands
    End Sub

    ''' <summary>
    ''' Sets each tool item's state while the structure bar refreshes. On a system node CAP and USR
    ''' are disabled and unchecked; otherwise they are enabled only when the current Tipo is USR or
    ''' CAP, and the one equal to it is checked. For example Tipo "USR" checks USR, while Tipo "PIC"
    ''' disables both.
    ''' </summary>
    Private Sub barStruttura_RefreshingCommand(ByVal sender As Object, ByVal args As Jallavik.Framework.EventArgs(Of System.Windows.Forms.ToolStripItem))
        Dim sTag As String = If(args.Value.Tag Is Nothing, String.Empty, args.Value.Tag.ToString)
        Select Case sTag
            Case "CAP", "USR"
                Dim sTipoCorrente As String = If(Me.SelectedDocument Is Nothing, _
                                                 String.Empty, _
                                                 If(Me.SelectedDocument.IsTipoNull, _
                                                    String.Empty, _
                                                    Me.SelectedDocument.Tipo))
                If Me.IsSelectedDocumentSystem Then
                    args.Value.Enabled = False
                    DirectCast(args.Value, ToolStripMenuItem).Checked = False
                Else
                    args.Value.Enabled = (sTipoCorrente = "USR" Or sTipoCorrente = "CAP")
                    DirectCast(args.Value, ToolStripMenuItem).Checked = (sTipoCorrente = sTag)
                End If
            ' The HID item is enabled whenever a document is selected and checked when its Stato
            ' is HID.
            Case "HID"
                Dim sStatoCorrente As String = If(Me.SelectedDocument Is Nothing, _
                                                  String.Empty, _
                                                  If(Me.SelectedDocument.IsStatoNull, _
                                                     String.Empty, _
                                                     Me.SelectedDocument.Stato))
                args.Value.Enabled = Not Me.SelectedDocument Is Nothing
                DirectCast(args.Value, ToolStripMenuItem).Checked = (sStatoCorrente = sTag)
        End Select
    End Sub

    ''' <summary>
    ''' Clicking the empty-message picture attaches a new PIC resource; priViewDocument installs
    ''' this handler only when editing is allowed.
    ''' </summary>
    Private Sub cMainSplitExtender_EmptyMessagePictureClick(ByVal sender As System.Object, ByVal args As System.EventArgs)

        Me.SelectedExternalDocument = Me.priNewResource("PIC")

    End Sub

    ''' <summary>
    ''' Resets both masks, wires the command handlers, builds the title and blob bars from the named
    ''' menu layouts, and seeds the masks from the buttons' initial states. On any failure every
    ''' handler is detached, so the form does not react to commands with half its wiring in place.
    ''' </summary>
    Private Sub priInitializeCommands()

        Try
            '## inizializzazione di TUTTE le variabili flag della classe
            Me.iEnabledResourceCommands = enResourceCommands.None
            Me.iVisibleResourceCommands = enResourceCommands.None
            AddHandler DropDownOpeningUICommand, AddressOf Me.frmDocFT2_DropDownOpeningUICommand
            AddHandler ExecuteUICommand, AddressOf Me.frmDocFT2_ExecuteUICommand
            AddHandler Me.barStruttura.RefreshingCommand, AddressOf Me.barStruttura_RefreshingCommand
            AddHandler Me.barStruttura.ExecuteUICommand, AddressOf Me.frmDocFT2_ExecuteUICommand
            AddHandler Me.uEditorAnteprima.ExecuteUICommand, AddressOf Me.frmDocFT2_ExecuteUICommand
            AddHandler Me.FormClosed, AddressOf Me.frmDocFT2_FormClosed_Commands

            ' The code and title boxes come from this layout rather than the designer.
            ' txt_TextChanged uses each box's Tag as the column name passed to priEditDocument, so
            ' the Tags must name columns that method handles.
            Dim MyToolStripitem() As ToolStripItem = clContextMenuManager.CreateItems("TITOLO.BAR", Nothing, Me)
            Dim BlobToolStripitem() As ToolStripItem = clContextMenuManager.CreateItems("FT2.DOC.BAR.BLOB", Nothing, Me)
            If Not MyToolStripitem Is Nothing AndAlso MyToolStripitem.Length > 0 Then
                For Each tsi As ToolStripItem In MyToolStripitem
                    If tsi.Name = "txtCI" Then
                        Me.txtCodice = DirectCast(tsi, ToolStripTextBox)
                    ElseIf tsi.Name = "txtTitolo" Then
                        Me.txtTitolo = DirectCast(tsi, ToolStripTextBox)
                    End If
                Next
                Me.barTitolo.Items.AddRange(MyToolStripitem)
            End If

            If Not BlobToolStripitem Is Nothing AndAlso BlobToolStripitem.Length > 0 Then
                Me.barBlob.Items.AddRange(BlobToolStripitem)
                ' recupero dei bottoni associati alle risorse, per conoscere i comandi collegati
                For Each tsi As ToolStripItem In BlobToolStripitem
                    If tsi.Name = "buResourceNew" Then
                        If tsi.Enabled Then
                            Me.iEnabledResourceCommands = Me.iEnabledResourceCommands Or enResourceCommands.[New]
                        End If
                        If tsi.Visible Then
                            Me.iVisibleResourceCommands = Me.iVisibleResourceCommands Or enResourceCommands.[New]
                        End If
                    End If
                    If tsi.Name = "buResourceOpen" Then
                        If tsi.Enabled Then
                            Me.iEnabledResourceCommands = Me.iEnabledResourceCommands Or enResourceCommands.Open
                        End If
                        If tsi.Visible Then
                            Me.iVisibleResourceCommands = Me.iVisibleResourceCommands Or enResourceCommands.Open
                        End If
                    End If
                    If tsi.Name = "buResourceSave" Then
                        If tsi.Enabled Then
                            Me.iEnabledResourceCommands = Me.iEnabledResourceCommands Or enResourceCommands.Save
                        End If
                        If tsi.Visible Then
                            Me.iVisibleResourceCommands = Me.iVisibleResourceCommands Or enResourceCommands.Save
                        End If
                    End If
                    If tsi.Name = "buResourceDelete" Then
                        If tsi.Enabled Then
                            Me.iEnabledResourceCommands = Me.iEnabledResourceCommands Or enResourceCommands.Delete
                        End If
                        If tsi.Visible Then
                            Me.iVisibleResourceCommands = Me.iVisibleResourceCommands Or enResourceCommands.Delete
                        End If
                    End If
                    If tsi.Name = "mnuOpenResourceOriginalRO" Then
                        If tsi.Enabled Then
                            Me.iEnabledResourceCommands = Me.iEnabledResourceCommands Or enResourceCommands.OpenOriginal
                        End If
                        If tsi.Visible Then
                            Me.iVisibleResourceCommands = Me.iVisibleResourceCommands Or enResourceCommands.OpenOriginal
                        End If
                    End If
                    If tsi.Name = "buResourceDownload" Then
                        If tsi.Enabled Then
                            Me.iEnabledResourceCommands = Me.iEnabledResourceCommands Or enResourceCommands.Download
                        End If
                        If tsi.Visible Then
                            Me.iVisibleResourceCommands = Me.iVisibleResourceCommands Or enResourceCommands.Download
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            ' Undoes the wiring above after a failure.
            RemoveHandler DropDownOpeningUICommand, AddressOf Me.frmDocFT2_DropDownOpeningUICommand
            RemoveHandler ExecuteUICommand, AddressOf Me.frmDocFT2_ExecuteUICommand
            RemoveHandler Me.barStruttura.RefreshingCommand, AddressOf Me.barStruttura_RefreshingCommand
            RemoveHandler Me.barStruttura.ExecuteUICommand, AddressOf Me.frmDocFT2_ExecuteUICommand
            RemoveHandler Me.uEditorAnteprima.ExecuteUICommand, AddressOf Me.frmDocFT2_ExecuteUICommand
            RemoveHandler Me.FormClosed, AddressOf Me.frmDocFT2_FormClosed_Commands
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

#End Region

#Region " Proprieta deprecate "

    <Obsolete("Proprieta' deprecatata che sara' rimossa in futuro")> _
    Public ReadOnly Property FTModelliForm() As frmToolFT
        Get
            ' Created with the form's factory on first access. Its OK and closing events are
            ' hooked, and this form's FormClosing is hooked as well so that the tool window is
            ' closed and released together with this form.
            If frmFTModelli Is Nothing Then
                frmFTModelli = New frmToolFT(factory)
                AddHandler frmFTModelli.eOKClicked, AddressOf Me.frmFTModelli_eOKClicked
                AddHandler frmFTModelli.FormClosing, AddressOf Me.frmFTModelli_FormClosing

                AddHandler Me.FormClosing, AddressOf Me.frmDocFT2_FormClosing_Deprecated
                frmFTModelli.Sync()

            End If
            Return frmFTModelli
        End Get
    End Property

#End Region

#Region " Metodi deprecati "

    ''' <summary>
    ''' Adds iQta new tree nodes, CAP when boCapitolo is set and USR otherwise, relative to the
    ''' selected node. Only nodes are created: the FascicoloTecnico row appears when the node is
    ''' first selected or when priSetDS writes the tree back.
    ''' </summary>
    <Obsolete("Funzione deprecatata che sara' rimossa in futuro")> _
    Public Function AggiungiNodo(ByVal iQta As Integer, ByVal boCapitolo As Boolean, ByVal iPosition As enGenericTreeStructureEditCommandTypes) As Boolean

        Dim nParent As clNodoFT = Nothing
        Dim nSelected As clNodoFT = Nothing
        Dim iImageIndex As Integer = 0
        ' Without a selection every position except Top falls back to Top.
        If Not iPosition.HasFlag(enGenericTreeStructureEditCommandTypes.Top) Then
            If Me.tvStruttura.SelectedNode Is Nothing Then
                iPosition = enGenericTreeStructureEditCommandTypes.Top
            End If
        End If

        ' Nest appends the new nodes at the end of the selected node's children.
        If iPosition.HasFlag(enGenericTreeStructureEditCommandTypes.Nest) Then
            nParent = TryCast(Me.tvStruttura.SelectedNode, clNodoFT)
            If Not nParent Is Nothing Then
                If nParent.GetNodeCount(False) > 0 Then
                    nSelected = TryCast(nParent.Nodes(nParent.Nodes.Count - 1), clNodoFT)
                End If
            End If
        ElseIf iPosition.HasFlag(enGenericTreeStructureEditCommandTypes.After) Then
            ' After inserts the new nodes behind the selected node; when that node is the last
            ' child of its parent, the mode switches to Nest on the parent, which appends at the
            ' same spot.
            nSelected = TryCast(Me.tvStruttura.SelectedNode, clNodoFT)
            If Not nSelected Is Nothing Then
                nParent = nSelected.Parent
                If Not nParent Is Nothing Then
                    If nParent.LastNode Is nSelected Then
                        iPosition = enGenericTreeStructureEditCommandTypes.Nest
                    End If
                End If
            End If
        ElseIf iPosition.HasFlag(enGenericTreeStructureEditCommandTypes.Before) Then
            ' Before becomes After on the previous sibling when one exists. For example, with A,
            ' B, C and B selected, the insert lands at A.Index + 1 = 1, giving A, n1, B, C.
            nSelected = TryCast(Me.tvStruttura.SelectedNode, clNodoFT)
            If Not nSelected Is Nothing Then
                If Not nSelected.PrevNode Is Nothing Then
                    nSelected = DirectCast(nSelected.PrevNode, clNodoFT)
                    iPosition = enGenericTreeStructureEditCommandTypes.After
                End If
                If Not nSelected.Parent Is Nothing Then
                    nParent = nSelected.Parent
                End If
            End If
        Else
            ' Top appends the new nodes at the end of the root level.
            If Me.tvStruttura.GetNodeCount(False) > 0 Then
                nSelected = TryCast(Me.tvStruttura.Nodes(Me.tvStruttura.Nodes.Count - 1), clNodoFT)
            End If
        End If

        ' Example of After: with A, B, C and B selected at index 1, iQta = 2 inserts at indexes 2
        ' and 3, giving A, B, n1, n2, C.
        For i As Integer = 1 To iQta
            Dim fxNode As New clNodoFT
            If boCapitolo Then
                fxNode.GroupName = "CAP"
                fxNode.Title = BaseApp.GetString("Nuova sezione")
                iImageIndex = absIconManager.Current.Library(enIconSize.Size16x16).Images.IndexOfKey("FTCAPZZZ")
            Else
                fxNode.GroupName = "USR"
                fxNode.Title = BaseApp.GetString("Nuovo documento")
                iImageIndex = absIconManager.Current.Library(enIconSize.Size16x16).Images.IndexOfKey("FTZZZZZZ")
            End If
            ' The Name is the GUID string so that Nodes.Find in ActivateWithParameters can locate
            ' the node.
            fxNode.GUID = Guid.NewGuid
            fxNode.Name = fxNode.GUID.ToString
            If iPosition.HasFlag(enGenericTreeStructureEditCommandTypes.Nest) Then
                nParent.Nodes.Add(fxNode)
            ElseIf iPosition.HasFlag(enGenericTreeStructureEditCommandTypes.After) Then
                If nParent Is Nothing Then
                    Me.tvStruttura.Nodes.Insert(nSelected.Index + i, fxNode)
                Else
                    nParent.Nodes.Insert(nSelected.Index + i, fxNode)
                End If
            ElseIf iPosition.HasFlag(enGenericTreeStructureEditCommandTypes.Before) Then
                If nParent Is Nothing Then
                    Me.tvStruttura.Nodes.Insert(nSelected.Index, fxNode)
                Else
                    nParent.Nodes.Insert(nSelected.Index, fxNode)
                End If
            Else
                Me.tvStruttura.Nodes.Add(fxNode)
            End If
            fxNode.Text = fxNode.Text
            fxNode.ImageIndex = iImageIndex
            fxNode.SelectedImageIndex = fxNode.ImageIndex
        Next

        ' Flags the structural change for isModi.
        Me.IsTreeModi = True

    End Function

    ''' <summary>
    ''' Moves the node by inserting a duplicate carrying the same GUID and then removing the
    ''' original, so FindByGUID still reaches its row afterwards. boIncremento chooses forward or
    ''' backward, and boLivello chooses a level change instead of a change of position.
    ''' </summary>
    <Obsolete("Funzione deprecatata che sara' rimossa in futuro")> _
    Public Sub SpostaNodo(ByVal nSelectedNode As clNodoFT, ByVal boIncremento As Boolean, ByVal boLivello As Boolean)

        If Not nSelectedNode Is Nothing Then
            Try
                Dim nSwap As clNodoFT = nSelectedNode.DuplicateNode(nSelectedNode.GUID)
                Dim iIndex As Integer = -1
                Dim iSwap As Integer = -1
                If Not boLivello Then
                    Dim iIndexMAX As Integer
                    If nSelectedNode.Parent Is Nothing Then
                        iIndexMAX = Me.tvStruttura.Nodes.Count - 1
                    Else
                        iIndexMAX = nSelectedNode.Parent.Nodes.Count - 1
                    End If
                    ' Because the copy is inserted before the original is removed, the target
                    ' index skips one node. For A, B, C, D with B moving forward, the copy goes in
                    ' at D's index 3, giving A, B, C, B', D, and removing index 1 leaves A, C, B',
                    ' D.
                    If boIncremento Then
                        iIndex = nSelectedNode.Index
                        If Not nSelectedNode.NextNode Is Nothing Then
                            If Not nSelectedNode.NextNode.NextNode Is Nothing Then
                                iSwap = nSelectedNode.NextNode.NextNode.Index
                            Else
                                iSwap = iIndex + 2
                            End If
                        End If
                    Else
                        ' Moving back inserts at the previous node's index, which pushes the
                        ' original one step further, hence the added 1. For A, B, C, D with C
                        ' moving back, the copy goes in at index 1 and index 3 is removed, giving
                        ' A, C', B, D.
                        iIndex = nSelectedNode.Index
                        If Not nSelectedNode.PrevNode Is Nothing Then
                            iSwap = nSelectedNode.PrevNode.Index
                            iIndex += 1
                        End If
                    End If
                    ' Without a neighbour in the chosen direction an index stays at -1 and nothing
                    ' moves.
                    If iSwap >= 0 And iIndex >= 0 Then
                        Me.tvStruttura.SuspendLayout()
                        If nSelectedNode.Parent Is Nothing Then
                            Me.tvStruttura.Nodes.Insert(iSwap, nSwap)
                            Me.tvStruttura.Nodes.RemoveAt(iIndex)
                        Else
                            nSelectedNode.Parent.Nodes.Insert(iSwap, nSwap)
                            nSelectedNode.Parent.Nodes.RemoveAt(iIndex)
                        End If
                        Me.tvStruttura.SelectedNode = nSwap
                    End If
                    nSelectedNode = DirectCast(Me.tvStruttura.SelectedNode, clNodoFT)
                    Me.tvStruttura.Select()
                Else
                    ' A level move forward nests the node as the first child of the next sibling
                    ' that is a chapter; when no later sibling is a chapter, nothing moves.
                    If boIncremento Then
                        iIndex = nSelectedNode.Index
                        If Not nSelectedNode.NextNode Is Nothing Then
                            Dim boLoopStop As Boolean = False
                            Dim nSwapNext As clNodoFT = TryCast(nSelectedNode.NextNode, clNodoFT)
                            Do
                                If nSwapNext Is Nothing Then
                                    boLoopStop = True
                                Else
                                    If nSwapNext.IsCapitolo Then
                                        iSwap = nSwapNext.Index
                                        boLoopStop = True
                                    Else
                                        nSwapNext = DirectCast(nSwapNext.NextNode, clNodoFT)
                                    End If
                                End If
                            Loop Until boLoopStop
                        End If
                    Else
                        ' A level move back takes the node out of its parent and places it just
                        ' before that parent, in the grandparent's list or at the root.
                        iIndex = nSelectedNode.Index
                        If Not nSelectedNode.Parent Is Nothing Then
                            iSwap = nSelectedNode.Parent.Index
                        End If
                    End If
                    If iSwap >= 0 And iIndex >= 0 Then
                        Me.tvStruttura.SuspendLayout()
                        ' The chapter lies after the node, so inserting into its children does not
                        ' shift the node's own index before the removal.
                        If boIncremento Then
                            If nSelectedNode.Parent Is Nothing Then
                                Me.tvStruttura.Nodes(iSwap).Nodes.Insert(0, nSwap)
                                Me.tvStruttura.Nodes.RemoveAt(iIndex)
                            Else
                                nSelectedNode.Parent.Nodes(iSwap).Nodes.Insert(0, nSwap)
                                nSelectedNode.Parent.Nodes.RemoveAt(iIndex)
                            End If
                        Else
                            ' For example, with child X at index 0 of chapter P at root index 2,
                            ' the copy is inserted at root index 2 before P, and P's child at
                            ' index 0 is removed.
                            If Not nSelectedNode.Parent Is Nothing Then
                                If nSelectedNode.Parent.Parent Is Nothing Then
                                    Me.tvStruttura.Nodes.Insert(iSwap, nSwap)
                                Else
                                    nSelectedNode.Parent.Parent.Nodes.Insert(iSwap, nSwap)
                                End If
                                nSelectedNode.Parent.Nodes.RemoveAt(iIndex)
                            End If
                        End If
                        ' The moved copy becomes the selection, which reloads its row through
                        ' AfterSelect.
                        Me.tvStruttura.SelectedNode = nSwap
                    End If
                    nSelectedNode = DirectCast(Me.tvStruttura.SelectedNode, clNodoFT)
                    Me.tvStruttura.Select()
                End If
                ' The flag is set even when nothing moved.
                Me.IsTreeModi = True
            Catch ex As Exception
                Me.tvStruttura.ResumeLayout()
                BaseApp.Current.GlobalLogger.Append(ex)
            Finally
                Me.tvStruttura.ResumeLayout()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the tree from the nested-set columns, copying each row's values into a clNodoFT.
    ''' </summary>
    <Obsolete("Funzione deprecatata che sara' rimossa in futuro")> _
    Private Sub priGetDS()

        Try

            Me.tvStruttura.SuspendLayout()

            ' The stack holds the chain of open ancestors for the next row. Each row goes
            ' under the nearest stacked node whose NodoDX is larger than its own. This only
            ' works with the rows in ascending NodoSX order, as they are read here.
            Dim pilaNodi As New Stack(Of clNodoFT)()

            Dim ds As cemfuDataSet = DirectCast(Me.ConsumerDataSource, cemfuDataSet)
            Dim nNodo As clNodoFT = Nothing
            Dim boAdd As Boolean = False
            ' Select with a filter and a sort returns only current rows, so rows marked Deleted
            ' are left out.
            For Each dr As cemfuDataSet.FascicoloTecnicoRow In ds.FascicoloTecnico.Select(String.Empty, " NodoSX ASC, NodoDX ASC ")
                nNodo = New clNodoFT
                nNodo.Name = dr.GUID.ToString
                nNodo.GUID = dr.GUID
                nNodo.Value = dr.GUID
                If Not dr.IsTipoNull Then
                    nNodo.GroupName = dr.Tipo
                End If
                If Not dr.IsCINull Then
                    nNodo.CI = dr.CI
                End If
                If Not dr.IsDSNull Then
                    nNodo.DS = dr.DS
                End If
                If Not dr.IsNodoDXNull Then
                    nNodo.NodoDX = dr.NodoDX
                End If
                If Not dr.IsNodoSXNull Then
                    nNodo.NodoSX = dr.NodoSX
                End If
                If Not dr.IsTitoloNull Then
                    nNodo.Title = dr.Titolo
                End If
                If Not dr.IsStatoNull Then
                    nNodo.Stato = dr.Stato
                Else
                    nNodo.Stato = String.Empty
                End If
                ' Hidden documents stay in the tree but are drawn struck through and in grey text.
                If nNodo.Stato = "HID" Then
                    ' evidenziamo che il documento e' in stato HIDE con 
                    ' strikethrough e colore grigio
                    nNodo.NodeFont = New Font(Me.tvStruttura.Font, FontStyle.Strikeout)
                    nNodo.ForeColor = System.Drawing.SystemColors.GrayText
                End If
                nNodo.ImageIndex = absIconManager.Current.GetIconIndexFromLibraryForRow(dr)
                nNodo.SelectedImageIndex = nNodo.ImageIndex
                boAdd = False
                ' Example: P(1,6), A(2,3), B(4,5), Q(7,8). P goes to the root; A has 3 < 6 and
                ' goes under P; B has 5 >= 3, so A is popped, and 5 < 6 puts B under P; Q pops B
                ' and P and lands at the root.
                Do
                    If pilaNodi.Count = 0 Then
                        Me.tvStruttura.Nodes.Add(nNodo)
                        pilaNodi.Push(nNodo)
                        boAdd = True
                    Else
                        Dim nSwap As clNodoFT = pilaNodi.Peek
                        If nNodo.NodoDX >= nSwap.NodoDX Then
                            pilaNodi.Pop()
                        Else
                            nSwap.Nodes.Add(nNodo)
                            pilaNodi.Push(nNodo)
                            boAdd = True
                        End If
                    End If
                Loop Until boAdd

            Next

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            ' The tree now matches the rows, so it counts as unmodified even after a failure.
            Me.IsTreeModi = False
            Me.tvStruttura.ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Numbers the whole tree in depth-first order, with a counter starting from 0 and shared
    ''' across every root.
    ''' </summary>
    <Obsolete("Funzione deprecatata che sara' rimossa in futuro")> _
    Private Sub priSetDS()
        Dim ds As cemfuDataSet = DirectCast(Me.ConsumerDataSource, cemfuDataSet)
        Dim ID As Integer = 0
        For Each nNodo As clNodoFT In Me.tvStruttura.Nodes
            priSetDS(ds, nNodo, ID)
        Next
        Me.IsTreeModi = False
    End Sub

    ''' <summary>
    ''' Writes one node and its subtree into the rows. The shared counter goes up on entry for
    ''' NodoSX and again after the children for NodoDX. For example, P with children A and B
    ''' followed by root Q gives P 1/6, A 2/3, B 4/5 and Q 7/8, the layout priGetDS expects.
    ''' </summary>
    <Obsolete("Funzione deprecatata che sara' rimossa in futuro")> _
    Private Sub priSetDS(ByRef ds2 As cemfuDataSet, ByRef nNodo As clNodoFT, ByRef iSX As Integer)
        Dim boNuoviRecord As Boolean = False
        Dim ftTable As cemfuDataSet.FascicoloTecnicoDataTable = ds2.FascicoloTecnico
        Dim frFT As cemfuDataSet.FascicoloTecnicoRow = ftTable.FindByGUID(nNodo.GUID)
        ' Nodes without a row get a new one for this machine; it is added to the table only after
        ' its subtree has been processed.
        If frFT Is Nothing Then
            frFT = ftTable.NewFascicoloTecnicoRow
            frFT.GUID = nNodo.GUID
            frFT.GUIDP_Macchina = Parameters.ObjectGUID
            If Not String.IsNullOrEmpty(nNodo.DS) Then
                frFT.DS = nNodo.DS
            End If
            boNuoviRecord = True
        End If
        iSX += 1
        ' GUIDP_Raccolta is cleared on every row written here.
        frFT.SetGUIDP_RaccoltaNull()

        ' Values are assigned only when they differ, so an untouched node does not rewrite its
        ' row.
        If frFT.IsNodoSXNull OrElse frFT.NodoSX <> iSX Then
            frFT.NodoSX = iSX
        End If

        If frFT.IsTipoNull OrElse (frFT.Tipo <> nNodo.GroupName) Then
            frFT.Tipo = nNodo.GroupName
        End If
        If frFT.IsCINull OrElse (frFT.CI.Trim <> nNodo.CI.Trim) Then
            frFT.CI = nNodo.CI.Trim
        End If
        If frFT.IsTitoloNull OrElse (frFT.Titolo <> nNodo.Title) Then
            frFT.Titolo = nNodo.Title
        End If
        ' An empty Stato on the node is stored as null.
        If String.IsNullOrEmpty(nNodo.Stato) Then
            If Not frFT.IsStatoNull Then
                frFT.SetStatoNull()
            End If
        Else
            If frFT.IsStatoNull OrElse frFT.Stato <> nNodo.Stato Then
                frFT.Stato = nNodo.Stato
            End If
        End If
        ' Localizzazione is filled only when missing, with the current localisation in upper case
        ' or "IT" when none is set.
        If frFT.IsLocalizzazioneNull Then
            If String.IsNullOrEmpty(BaseApp.Localisation) Then
                frFT.Localizzazione = "IT"
            Else
                frFT.Localizzazione = BaseApp.Localisation.ToUpperInvariant
            End If
        End If

        For Each nSubNodo As clNodoFT In nNodo.Nodes
            priSetDS(ds2, nSubNodo, iSX)
        Next
        ' Runs after the subtree, so NodoDX exceeds the NodoDX of every descendant.
        iSX += 1
        If frFT.IsNodoDXNull OrElse frFT.NodoDX <> iSX Then
            frFT.NodoDX = iSX
        End If

        If boNuoviRecord Then
            ftTable.AddFascicoloTecnicoRow(frFT)
        End If
    End Sub

    ''' <summary>
    ''' Deletes in post-order: children first, then the node's resources, each with a preset Yes and
    ''' no prompt, then the node's row. A node that never got a row only has its children processed.
    ''' </summary>
    <Obsolete("Funzione deprecatata che sara' rimossa in futuro")> _
    Private Sub priDelNodeDS(ByVal nNodo As clNodoFT)

        For Each nSubNodo As clNodoFT In nNodo.Nodes
            priDelNodeDS(nSubNodo)
        Next
        Dim frFT As cemfuDataSet.FascicoloTecnicoRow
        frFT = DirectCast(Me.ConsumerDataSource, cemfuDataSet).FascicoloTecnico.FindByGUID(nNodo.GUID)
        If Not frFT Is Nothing Then
            Dim drsBlob As cemfuDataSet.docFTEsternoRow() = frFT.GetdocFTEsternoRows()
            If Not drsBlob Is Nothing AndAlso drsBlob.Length <> 0 Then
                For Each drBlob As cemfuDataSet.docFTEsternoRow In drsBlob
                    Me.priDelResource(drBlob, enMsgBoxResult.Yes)
                Next
            End If
            frFT.Delete()
        End If

    End Sub

    ''' <summary>
    ''' Collects nodes in pre-order; a HID node is skipped together with its whole subtree.
    ''' </summary>
    <Obsolete("Funzione deprecatata che sara' rimossa in futuro")> _
    Private Sub priVisibleNodes(ByVal lsRisultato As IList(Of clNodoFT), ByVal col As TreeNodeCollection)

        If Not lsRisultato Is Nothing AndAlso Not col Is Nothing Then
            For Each nNode As clNodoFT In col
                If nNode.Stato <> "HID" Then
                    lsRisultato.Add(nNode)
                    priVisibleNodes(lsRisultato, nNode.Nodes)
                End If
            Next
        End If

    End Sub

    <Obsolete("Funzione deprecatata che sara' rimossa in futuro: usare priGenerateRecoredSelectionFormula")> _
    Private Function priGetRecordSelectionFormula(ByVal sReportClassName As String) As String

        Dim sbRes As StringBuilder = Nothing
        Try
            Dim lsVisibleNode As List(Of clNodoFT) = New List(Of clNodoFT)(15)
            priVisibleNodes(lsVisibleNode, Me.tvStruttura.Nodes)
            ' The report class name selects the filters: ".short" drops FT1, FT2 and FT3 nodes,
            ' ".custom" drops system nodes, and ".cap" keeps only chapters.
            Dim boShortReport As Boolean = sReportClassName.Contains(".short")
            Dim boCustomReport As Boolean = sReportClassName.Contains(".custom")
            Dim boCapitoliReport As Boolean = sReportClassName.Contains(".cap")
            For Each nNode As clNodoFT In lsVisibleNode
                If Not ((boShortReport AndAlso (nNode.GroupName = "FT1" _
                                               Or nNode.GroupName = "FT2" _
                                               Or nNode.GroupName = "FT3")) _
                                               OrElse _
                        boCustomReport AndAlso nNode.IsSistema OrElse _
                        boCapitoliReport AndAlso Not nNode.IsCapitolo) Then
                    ' Builds " {FascicoloTecnico.GUID} = 'g1'  OR  {FascicoloTecnico.GUID} = 'g2'
                    ' " and so on; with no matching node, or after an exception, the result is an
                    ' empty string.
                    If sbRes Is Nothing Then
                        sbRes = New StringBuilder(1024)
                    Else
                        sbRes.Append(" OR ")
                    End If
                    sbRes.Append(" {FascicoloTecnico.GUID} = '")
                    sbRes.Append(nNode.GUID.ToString)
                    sbRes.Append("' ")
                End If
            Next

        Catch ex As Exception
            sbRes = Nothing
        End Try

        If Not sbRes Is Nothing Then
            Return sbRes.ToString()
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' Copies the selected row's Tipo, icon, CI, Titolo, DS and Stato back into the tree node after
    ''' an edit, with text values trimmed and nulls turned into empty strings.
    ''' </summary>
    <Obsolete("Funzione deprecatata che sara' rimossa in futuro")> _
    Private Sub priRefreshSelectedNode()

        If Not Me.tvStruttura.SelectedNode Is Nothing Then
            If TypeOf Me.tvStruttura.SelectedNode Is clNodoFT Then
                If Not Me.SelectedDocument Is Nothing Then
                    Dim nNodeSel As clNodoFT = DirectCast(Me.tvStruttura.SelectedNode, clNodoFT)
                    ' A null Stato is read as "CRE" and stored on the node as such.
                    Dim sStato As String = If(Me.SelectedDocument.IsStatoNull, _
                                              "CRE", _
                                              Me.SelectedDocument.Stato)
                    nNodeSel.GroupName = Me.SelectedDocument.Tipo
                    nNodeSel.ImageIndex = absIconManager.Current.GetIconIndexFromLibraryForRow(Me.SelectedDocument, DataRowState.Unchanged)
                    nNodeSel.SelectedImageIndex = nNodeSel.ImageIndex
                    If Not Me.SelectedDocument.IsCINull Then
                        nNodeSel.CI = Me.SelectedDocument.CI.Trim
                    Else
                        nNodeSel.CI = String.Empty
                    End If

                    If Not Me.SelectedDocument.IsTitoloNull Then
                        nNodeSel.Title = Me.SelectedDocument.Titolo.Trim
                    Else
                        nNodeSel.Title = String.Empty
                    End If

                    If Not Me.SelectedDocument.IsDSNull Then
                        nNodeSel.DS = Me.SelectedDocument.DS.Trim
                    Else
                        nNodeSel.DS = String.Empty
                    End If

                    ' Only HID gets strike-through and grey text; any other state restores the
                    ' tree font and the normal text colour.
                    If sStato = "HID" Then
                        nNodeSel.Stato = "HID"
                        ' evidenziamo che il documento e' in stato HIDE con 
                        ' strikethrough e colore grigio
                        nNodeSel.NodeFont = New Font(Me.tvStruttura.Font, FontStyle.Strikeout)
                        nNodeSel.ForeColor = System.Drawing.SystemColors.GrayText
                    Else
                        nNodeSel.Stato = sStato
                        nNodeSel.NodeFont = Me.tvStruttura.Font
                        nNodeSel.ForeColor = System.Drawing.SystemColors.ControlText
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Looks up the node's row by GUID, or creates one from the node's values, because nodes added
    ''' by AggiungiNodo or from templates have no row yet.
    ''' </summary>
    <Obsolete("Funzione deprecatata che sara' rimossa in futuro")> _
    Private Sub tvStruttura_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)

        Try

            If Not e.Node Is Nothing Then
                Dim nNodo As clNodoFT = DirectCast(e.Node, clNodoFT)
                Dim ftTable As cemfuDataSet.FascicoloTecnicoDataTable = _
                    DirectCast(Me.ConsumerDataSource, cemfuDataSet).FascicoloTecnico
                Dim frFT As cemfuDataSet.FascicoloTecnicoRow = ftTable.FindByGUID(nNodo.GUID)
                If frFT Is Nothing Then
                    frFT = ftTable.NewFascicoloTecnicoRow
                    frFT.GUID = nNodo.GUID
                    frFT.GUIDP_Macchina = Parameters.ObjectGUID
                    frFT.Tipo = nNodo.GroupName
                    frFT.SetGUIDP_RaccoltaNull()

                    If String.IsNullOrEmpty(nNodo.CI) Then
                        frFT.SetCINull()
                    Else
                        frFT.CI = nNodo.CI
                    End If
                    If String.IsNullOrEmpty(nNodo.Title) Then
                        frFT.SetTitoloNull()
                    Else
                        frFT.Titolo = nNodo.Title
                    End If

                    If String.IsNullOrEmpty(nNodo.Stato) Then
                        frFT.SetStatoNull()
                    Else
                        frFT.Stato = nNodo.Stato
                    End If
                    If Not String.IsNullOrEmpty(nNodo.DS) Then
                        frFT.DS = nNodo.DS
                    End If
                    ' A new row gets the current localisation in upper case, or "IT" when none is
                    ' set.
                    If String.IsNullOrEmpty(BaseApp.Localisation) Then
                        frFT.Localizzazione = "IT"
                    Else
                        frFT.Localizzazione = BaseApp.Localisation.ToUpperInvariant
                    End If

                    ftTable.AddFascicoloTecnicoRow(frFT)
                End If

                ' verifico se nodo è documento di sistema
                Me.IsSelectedDocumentSystem = If(nNodo Is Nothing, True, nNodo.IsSistema)
                ' Assigned after IsSelectedDocumentSystem, because the priViewDocument call made
                ' by this setter reads that flag to decide what may be edited.
                Me.SelectedDocument = frFT
            Else
                Me.SelectedDocument = Nothing
            End If

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Inserts a duplicate of the chosen template node: Dentro appends it as a child of the
    ''' selection, Dopo inserts it after the selection, Prima before it, and InFondo at the end of
    ''' the root level.
    ''' </summary>
    <Obsolete("Funzione deprecatata che sara' rimossa in futuro")> _
    Private Sub frmFTModelli_eOKClicked(ByVal sender As Object, ByVal e As frmToolFT.eOKClickedCancelEventArgs)
        If Not Me.frmFTModelli Is Nothing AndAlso Not e.Nodo Is Nothing Then

            Dim nSelected As clNodoFT = DirectCast(Me.tvStruttura.SelectedNode, clNodoFT)
            If Not nSelected Is Nothing Then
                Select Case e.Posizione
                    Case frmToolFT.eOKClickedCancelEventArgs.enPosizione.Dentro
                        nSelected.Nodes.Add(e.Nodo.DuplicateNode)
                    Case frmToolFT.eOKClickedCancelEventArgs.enPosizione.Dopo
                        Dim nTmpParent As clNodoFT = nSelected.Parent
                        If nTmpParent Is Nothing Then
                            Me.tvStruttura.Nodes.Insert(nSelected.Index + 1, e.Nodo.DuplicateNode)
                        Else
                            nTmpParent.Nodes.Insert(nSelected.Index + 1, e.Nodo.DuplicateNode)
                        End If
                    Case frmToolFT.eOKClickedCancelEventArgs.enPosizione.Prima
                        Dim nTmpParent As clNodoFT = nSelected.Parent
                        If nTmpParent Is Nothing Then
                            Me.tvStruttura.Nodes.Insert(nSelected.Index, e.Nodo.DuplicateNode)
                        Else
                            nTmpParent.Nodes.Insert(nSelected.Index, e.Nodo.DuplicateNode)
                        End If
                    Case frmToolFT.eOKClickedCancelEventArgs.enPosizione.InFondo
                        Me.tvStruttura.Nodes.Add(e.Nodo.DuplicateNode)
                End Select
                Me.IsTreeModi = True
            Else
                ' Without a selection the template always goes to the end of the root level.
                Me.tvStruttura.Nodes.Add(e.Nodo.DuplicateNode)
                Me.IsTreeModi = True
            End If
        End If
    End Sub

    <Obsolete("Funzione deprecatata che sara' rimossa in futuro")> _
    Private Sub frmFTModelli_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        If Not Me.frmFTModelli Is Nothing Then
            ' A user close only hides the tool window, so the same instance is shown again by
            ' mnuAddModels; other close reasons let it close.
            If e.CloseReason = CloseReason.UserClosing Then
                e.Cancel = True
                Me.FTModelliForm.Hide()
            End If
        End If
    End Sub

    <Obsolete("Funzione deprecatata che sara' rimossa in futuro")> _
    Private Sub frmDocFT2_FormClosing_Deprecated(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)

        ' The handlers come off before Close, so the hide-on-close handler no longer intercepts
        ' it; the field is then cleared so the window could be created again.
        If Not frmFTModelli Is Nothing Then
            RemoveHandler frmFTModelli.eOKClicked, AddressOf Me.frmFTModelli_eOKClicked
            RemoveHandler frmFTModelli.FormClosing, AddressOf Me.frmFTModelli_FormClosing
            If Me.FTModelliForm.Visible Then
                Me.FTModelliForm.Close()
            End If
            frmFTModelli = Nothing
        End If
        RemoveHandler Me.FormClosing, AddressOf Me.frmDocFT2_FormClosing_Deprecated
    End Sub

#End Region

#End Region

#Region " Nuove "

#Region " functional property "

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedFT() As cemfuDataSet.FascicoloTecnicoRow
        Get
            Return rowSelectedFT
        End Get
        Protected Set(ByVal value As cemfuDataSet.FascicoloTecnicoRow)
            If value Is Nothing Then
                rowSelectedFT = Nothing
            Else
                rowSelectedFT = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Riferimento al documento del fascicolo tecnico
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedDocument() As cemfuDataSet.FascicoloTecnicoRow
        Get
            Return rowSelectedDocument
        End Get
        Protected Set(ByVal value As cemfuDataSet.FascicoloTecnicoRow)
            ' Every assignment, including one with the same row, calls priViewDocument; this is
            ' what makes the self-assignment idiom used elsewhere reload the detail side.
            If value Is Nothing Then
                rowSelectedDocument = Nothing
                priViewDocument(rowSelectedDocument)
            Else
                rowSelectedDocument = value
                priViewDocument(rowSelectedDocument)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Memorizza se il documento selezionato e' un nodo "di sistema".
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property IsSelectedDocumentSystem() As Boolean
        Get
            ' With no document selected this reports True, which keeps user-node commands off.
            If Me.SelectedDocument Is Nothing Then
                Return True
            End If
            Return boIsSelectedDocumentSystem
        End Get
        Protected Set(value As Boolean)
            boIsSelectedDocumentSystem = value
        End Set
    End Property

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedExternalDocument() As cemfuDataSet.docFTEsternoRow
        Get
            Return rowSelectedExternalDocument
        End Get
        Protected Set(ByVal value As cemfuDataSet.docFTEsternoRow)
            ' Every assignment redraws the resource pane through priViewExternalDocument, which in
            ' turn selects the linked blob.
            If value Is Nothing Then
                rowSelectedExternalDocument = Nothing
                priViewExternalDocument(rowSelectedExternalDocument)
            Else
                rowSelectedExternalDocument = value
                priViewExternalDocument(rowSelectedExternalDocument)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Riferimento alla risorsa allegata
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedBlobDocument() As cemfuDataSet.fraBLOBRow
        Get
            Return rowSelectedBlobDocument
        End Get
        Protected Set(ByVal value As cemfuDataSet.fraBLOBRow)
            ' Every assignment calls priViewBlobDocument, which loads FileStats and recalculates
            ' the resource command masks.
            If value Is Nothing Then
                rowSelectedBlobDocument = Nothing
                priViewBlobDocument(rowSelectedBlobDocument)
            Else
                rowSelectedBlobDocument = value
                priViewBlobDocument(rowSelectedBlobDocument)
            End If
        End Set
    End Property

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property IsTreeModi() As Boolean
        Get
            Return boIsTreeModi
        End Get
        Private Set(ByVal value As Boolean)
            ' The host is notified only when the flag actually changes, so it can update its
            ' unsaved state.
            If value <> boIsTreeModi Then
                boIsTreeModi = value
                If Not Me.IsModiChangedDelegate Is Nothing Then
                    Me.IsModiChangedDelegate.Invoke(Me, System.EventArgs.Empty)
                End If
            End If
        End Set
    End Property

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property ReportManagerResources() As absReportMan
        Get
            Return rptReportManagerResources
        End Get
        Protected Set(ByVal value As absReportMan)
            rptReportManagerResources = value
        End Set
    End Property

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property FSProfile() As clFileSharingProfile
        Get
            Return Me.cFSProfile
        End Get
        Set(ByVal value As clFileSharingProfile)
            ' Only an enabled profile is stored; the status label then shows its server. The
            ' preview editor stays editable only when the profile allows previews of non-zero size
            ' and controls are enabled. Nothing or a disabled profile clears the field and hides
            ' the label.
            If Not value Is Nothing AndAlso value.Enabled Then
                Me.cFSProfile = value
                Me.panFSInfo.Visible = True
                Me.panFSInfo.Text = Me.cFSProfile.Server
                Me.panFSInfo.ToolTipText = Me.cFSProfile.ToString
                If Not Me.uEditorAnteprima Is Nothing Then
                    Me.uEditorAnteprima.EnableControls = (Me.cFSProfile.UploadMaxPreviewSize <> 0) And Me.EnableControls
                End If
            Else
                Me.cFSProfile = Nothing
                Me.panFSInfo.Visible = False
            End If
        End Set
    End Property

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property GUIDP_Progetto() As Guid
        Get
            Return gGUIDP_Progetto
        End Get
        Protected Set(ByVal value As Guid)
            gGUIDP_Progetto = value
        End Set
    End Property

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property GUIDP_Azienda() As Guid
        Get
            Return gGUIDP_Azienda
        End Get
        Protected Set(ByVal value As Guid)
            gGUIDP_Azienda = value
        End Set
    End Property

    <Browsable(False)> _
    <Localizable(False)> _
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Protected Overridable ReadOnly Property Blob() As clBLOBMan
        Get
            ' Created on first access and reused, so its FileStats persist from one call to the
            ' next.
            If cBlob Is Nothing Then
                cBlob = New clBLOBMan
            End If
            Return cBlob
        End Get
    End Property

    ''' <summary>
    ''' The getter returns Nothing when the cache is missing, empty or lacks the key. The setter
    ''' replaces any cached entry for the key, and assigning Nothing just removes it.
    ''' </summary>
    Protected Overridable Property ReportResourcePreview(ByVal gBlobDocument As Guid) As ucPreview
        Get
            Dim ucRes As ucPreview = Nothing
            If Not dicReportResourcePreview Is Nothing _
                    AndAlso dicReportResourcePreview.Count > 0 _
                    AndAlso Not dicReportResourcePreview.TryGetValue(gBlobDocument, ucRes) Then
                ucRes = Nothing
            End If
            Return ucRes
        End Get
        Set(ByVal value As ucPreview)
            If dicReportResourcePreview Is Nothing Then
                If Not value Is Nothing Then
                    dicReportResourcePreview = New Dictionary(Of Guid, ucPreview) From {{gBlobDocument, value}}
                End If
            Else
                If dicReportResourcePreview.ContainsKey(gBlobDocument) Then
                    dicReportResourcePreview.Remove(gBlobDocument)
                End If
                If Not value Is Nothing Then
                    dicReportResourcePreview.Add(gBlobDocument, value)
                End If
            End If
        End Set
    End Property

#End Region

#End Region

#Region " nuovo fascicolo "

    Private Function priNewDocument(ByVal sTipo As String, ByVal iType As enGenericTreeStructureEditCommandTypes, ByVal nNodeRelation As BaseNode) As cemfuDataSet.FascicoloTecnicoRow()

        Return priNewDocument(sTipo, iType, DirectCast(nNodeRelation, NodeOrderedFT), 1)

    End Function

    ' procedura specifica di questa form: esiste la gestione del nodo collegato (padre e figlio), per poter distinguere
    ' se inserire prima, dopo o creare un nipote sul documento padre.
    Private Function priNewDocument(ByVal sTipo As String, ByVal iType As enGenericTreeStructureEditCommandTypes, ByVal nNodeRelation As NodeOrderedFT, ByVal iCount As Integer) As cemfuDataSet.FascicoloTecnicoRow()
        Return Nothing
    End Function

    ''' <summary>
    ''' Attaches a file of type sTipo to the selected document. It returns the resource row, the
    ''' unchanged current row when the user cancels, or Nothing after an exception.
    ''' </summary>
    Private Function priNewResource(ByVal sTipo As String) As cemfuDataSet.docFTEsternoRow
        Dim rowExtDoc As cemfuDataSet.docFTEsternoRow = Me.SelectedExternalDocument

        Try
            Dim boRes As Boolean = True

            ' With file sharing, uploads must be allowed (otherwise event 9915 is raised and the
            ' method fails), and replacing an existing resource needs confirmation through event
            ' 12330. Without file sharing, priCheckNewResourceConditions asks instead.
            If Not Me.FSProfile Is Nothing Then
                If Me.FSProfile.CanUpload Then
                    If Not Me.SelectedExternalDocument Is Nothing _
                            Or Not Me.SelectedBlobDocument Is Nothing Then
                        If BaseApp.Current.EventMan.Generate(12330) Then
                            boRes = BaseApp.Current.EventMan.Display() = enMsgBoxResult.Yes
                        Else
                            boRes = False
                        End If
                    End If
                Else
                    BaseApp.Current.EventMan.Generate(9915, Me.FSProfile.CI)
                    boRes = False
                End If
            Else
                boRes = Me.priCheckNewResourceConditions()
            End If

            If boRes Then
                Dim ds As cemfuDataSet = DirectCast(Me.ConsumerDataSource, cemfuDataSet)
                ' Storing only a link is possible without file sharing, and the last choice, kept
                ' in the settings, is the default.
                Dim boIsLink As Boolean = If(Me.FSProfile Is Nothing, My.Settings.FTLinkFile, False)
                Dim sFileName As String = String.Empty
                ' The caller gets the current row back when the dialog is cancelled or no file is
                ' chosen.
                If Me.priChooseObjectFromFile(sTipo, sFileName, boIsLink) = System.Windows.Forms.DialogResult.OK _
                        AndAlso Not String.IsNullOrEmpty(sFileName) Then
                    'Se è presente una risorsa allegata la cancello
                    Dim fx As cemfuDataSet.fraBLOBRow = If(rowExtDoc Is Nothing, Nothing, rowExtDoc.fraBLOBRow)
                    ' An existing blob is detached with a preset Yes: it is deleted only when it
                    ' was added in this session, and gGUIDF_fraBLOB comes back empty.
                    Dim gGUIDF_fraBLOB As Guid = Guid.Empty
                    If Not fx Is Nothing Then
                        boRes = Me.priDelResourceObject(fx, enMsgBoxResult.Yes, gGUIDF_fraBLOB)
                    End If
                    If boRes Then
                        ' The existing resource row is reused; its metadata are reset and its blob
                        ' link cleared before the new blob is linked.
                        If rowExtDoc Is Nothing Then
                            rowExtDoc = ds.docFTEsterno.NewdocFTEsternoRow()
                        End If
                        rowExtDoc.GUID = Me.SelectedDocument.GUID
                        rowExtDoc.dtDoc = Now
                        rowExtDoc.SetdtFineNull()
                        rowExtDoc.SetFirmaNull()
                        rowExtDoc.flCifrato = False
                        rowExtDoc.flCompresso = False
                        rowExtDoc.flPwdLettura = False
                        rowExtDoc.flPwdScrittura = False
                        rowExtDoc.SetMansioneNull()
                        rowExtDoc.SetGUIDF_fraBLOBNull()
                        If rowExtDoc.RowState = DataRowState.Detached Then
                            ds.docFTEsterno.AdddocFTEsternoRow(rowExtDoc)
                        End If
                        ' A user node takes the resource type as its own Tipo, while a system node
                        ' keeps its type.
                        If Not Me.IsSelectedDocumentSystem Then
                            Me.SelectedDocument.Tipo = sTipo
                        End If

                        ' Each new attachment gets a fresh blob row with a new GUID and SYS False.
                        fx = ds.fraBLOB.NewfraBLOBRow()
                        fx.GUID = Guid.NewGuid
                        fx.SYS = False
                        ' collegamento documento/risorsa
                        rowExtDoc.GUIDF_fraBLOB = fx.GUID
                        If fx.RowState = DataRowState.Detached Then
                            ds.fraBLOB.AddfraBLOBRow(fx)
                        End If
                        fx.Tipo = sTipo
                        ' Updates the node icon to match the new type.
                        Me.priRefreshSelectedNode()

                        ' è attivo il file sharing: inviamo la risorsa sul server
                        If Not Me.FSProfile Is Nothing Then
                            ' The selection is set before the upload because
                            ' priUploadObjectToFileSharing reads the selected resource and blob,
                            ' and this setter selects the new blob through
                            ' priViewExternalDocument.
                            Me.SelectedExternalDocument = rowExtDoc
                            Me.priUploadObjectToFileSharing(sTipo, sFileName)
                        Else
                            ' slot documentale classico
                            rowExtDoc.PercorsoRisorsa = sFileName
                            ' Without file sharing the file's path is kept in PercorsoRisorsa and
                            ' its content or link is stored in the blob right away.
                            Using New clWaitCursor
                                Me.priSaveObjectToDB(fx, sTipo, sFileName, boIsLink)
                            End Using
                        End If
                    Else
                        ' When the old blob could not be detached, the current resource is
                        ' returned unchanged.
                        rowExtDoc = Me.SelectedExternalDocument
                    End If
                Else
                    rowExtDoc = Me.SelectedExternalDocument
                End If
            End If
        Catch ex As Exception
            ' On an exception Nothing is returned and the exception is raised as an event.
            rowExtDoc = Nothing
            BaseApp.Current.EventMan.Generate(ex)

        End Try

        Return rowExtDoc
    End Function

    ''' <summary>
    ''' Crea una nota sul documento selezionato.
    ''' Restituisce <c>Nothing</c> se l'operazione non è riuscita.
    ''' </summary>
    ''' <param name="boInsertFile">True se voglio il testo importato da file</param>
    ''' <remarks></remarks>
    Private Function priNewNote(ByVal boInsertFile As Boolean) As cemfuDataSet.docFTEsternoRow

        ' Starts from the current resource row, which is reused when present, and asks before
        ' replacing an existing resource.
        Dim rowExtDoc As cemfuDataSet.docFTEsternoRow = Me.SelectedExternalDocument
        Try
            Dim boRes As Boolean = True
            Dim sRTF As String = Me.sEmptyRTF

            boRes = Me.priCheckNewResourceConditions()

            ' The file is read as text, with its encoding detected from a byte-order mark when
            ' present. A cancelled dialog or a read error leaves the blank RTF note.
            If boRes And boInsertFile Then
                Dim sFileName As String = String.Empty
                If Me.priChooseObjectFromFile("RTF", sFileName, False) = System.Windows.Forms.DialogResult.OK AndAlso Not String.IsNullOrEmpty(sFileName) Then
                    Try
                        Using New clWaitCursor
                            Using _
                                sr As IO.StreamReader = New IO.StreamReader(sFileName, True)
                                sRTF = sr.ReadToEnd
                            End Using
                        End Using
                    Catch ex As Exception
                        BaseApp.Current.GlobalLogger.Append(ex)
                        sRTF = Me.sEmptyRTF
                    End Try

                Else
                    sRTF = Me.sEmptyRTF
                End If
            End If

            If boRes Then
                Dim dsSource As cemfuDataSet = DirectCast(Me.ConsumerDataSource, cemfuDataSet)
                ' The note lives in a resource row keyed by the document GUID; priEditNoteText
                ' clears the blob link and stores the text in PercorsoRisorsa.
                If rowExtDoc Is Nothing Then
                    rowExtDoc = dsSource.docFTEsterno.NewdocFTEsternoRow()
                End If
                rowExtDoc.GUID = Me.SelectedDocument.GUID
                Me.priEditNoteText(rowExtDoc, sRTF)

                If rowExtDoc.RowState = DataRowState.Detached Then
                    dsSource.docFTEsterno.AdddocFTEsternoRow(rowExtDoc)
                End If

                ' A user node takes the type "RTF".
                If Not Me.IsSelectedDocumentSystem Then
                    Me.SelectedDocument.Tipo = "RTF"
                End If
                Me.priRefreshSelectedNode()
            End If
        Catch ex As Exception
            rowExtDoc = Nothing
            BaseApp.Current.EventMan.Generate(ex)
        End Try

        Return rowExtDoc
    End Function

    Private Function priNewNote(ByVal rowBlob As cemfuDataSet.fraBLOBRow) As cemfuDataSet.docFTEsternoRow

        ' Turns the selected blob's description into a standalone note: it needs a blob and the
        ' user's consent to replace the current resource.
        Dim rowExtDoc As cemfuDataSet.docFTEsternoRow = Me.SelectedExternalDocument
        Try
            Dim boRes As Boolean = True
            Dim sRTF As String

            If Not rowBlob Is Nothing Then
                boRes = Me.priCheckNewResourceConditions()
            Else
                boRes = False
            End If

            If boRes Then
                ' A null description gives the blank RTF note. The blob link of the resource is
                ' then cleared by priEditNoteText, and the text lives in PercorsoRisorsa.
                sRTF = If(rowBlob.IsDSNull, Me.sEmptyRTF, rowBlob.DS)
                Dim dsSource As cemfuDataSet = DirectCast(Me.ConsumerDataSource, cemfuDataSet)
                If rowExtDoc Is Nothing Then
                    rowExtDoc = dsSource.docFTEsterno.NewdocFTEsternoRow()
                End If
                rowExtDoc.GUID = Me.SelectedDocument.GUID
                Me.priEditNoteText(rowExtDoc, sRTF)

                If rowExtDoc.RowState = DataRowState.Detached Then
                    dsSource.docFTEsterno.AdddocFTEsternoRow(rowExtDoc)
                End If

                If Not Me.IsSelectedDocumentSystem Then
                    Me.SelectedDocument.Tipo = "RTF"
                End If
                Me.priRefreshSelectedNode()
            End If
        Catch ex As Exception
            rowExtDoc = Nothing
            BaseApp.Current.EventMan.Generate(ex)
        End Try

        Return rowExtDoc
    End Function

#End Region

#Region " Modifiche "

    ''' <summary>
    ''' Passing Nothing as the value sets the chosen column to null.
    ''' </summary>
    Private Function priEditDocument(ByVal rowDocument As cemfuDataSet.FascicoloTecnicoRow, ByVal sCampo As String) As Boolean
        Return priEditDocument(rowDocument, sCampo, Nothing)
    End Function


    ''' <summary>
    ''' Writes one column of a document row by name: Tipo, Stato, CI, Titolo or DS. The value is
    ''' trimmed, and an empty result sets the column to null, so "  A1 " is stored as "A1" and "   "
    ''' as null. A null row falls back to SelectedDocument.
    ''' </summary>
    Private Function priEditDocument(ByVal rowDocument As cemfuDataSet.FascicoloTecnicoRow, ByVal sCampo As String, ByVal objValore As Object) As Boolean

        Dim boRes As Boolean = False
        Try
            If rowDocument Is Nothing Then
                rowDocument = Me.SelectedDocument
            End If

            If Not rowDocument Is Nothing Then
                Dim sNewValue As String
                sNewValue = If(objValore Is Nothing, String.Empty, objValore.ToString.Trim)
                If String.IsNullOrEmpty(sNewValue) Then
                    Select Case sCampo
                        Case "Tipo"
                            rowDocument.SetTipoNull()
                        Case "Stato"
                            rowDocument.SetStatoNull()
                        Case "CI"
                            rowDocument.SetCINull()
                        Case "Titolo"
                            rowDocument.SetTitoloNull()
                        Case "DS"
                            rowDocument.SetDSNull()
                    End Select
                    ' Any other field name changes nothing but still returns True.
                    boRes = True
                Else
                    Select Case sCampo
                        Case "Tipo"
                            rowDocument.Tipo = sNewValue
                        Case "Stato"
                            rowDocument.Stato = sNewValue
                        Case "CI"
                            rowDocument.CI = sNewValue
                        Case "Titolo"
                            rowDocument.Titolo = sNewValue
                        Case "DS"
                            rowDocument.DS = sNewValue
                    End Select
                    boRes = True
                End If

            End If
        Catch ex As Exception
            boRes = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return boRes
    End Function

    ''' <summary>
    ''' Replaces the blob's bytes with the content of sFileName when that content has changed, and
    ''' updates the statistics kept in the blob's Note.
    ''' </summary>
    Private Function priEditResourceObject(ByVal rowBlob As cemfuDataSet.fraBLOBRow, ByVal sFileName As String) As Boolean

        Dim boRes As Boolean = False
        Dim byOggetto As Byte()
        Dim boOK As Boolean = True
        ' Reading is repeated for as long as the user answers Retry to event 12322; any other
        ' answer gives up with no bytes.
        Do
            byOggetto = Me.Blob.ConvertToByte(sFileName, False)
            If byOggetto Is Nothing Then
                BaseApp.Current.EventMan.Generate(12322, sFileName)
                If BaseApp.Current.EventMan.Display = enMsgBoxResult.Retry Then
                    boOK = False
                Else
                    boOK = True
                End If
            Else
                boOK = True
            End If
        Loop Until boOK

        If Not byOggetto Is Nothing Then
            Dim sCRCDB As String
            Dim sCRCNew As String
            sCRCDB = Me.Blob.ComputeSHA1(rowBlob.Oggetto)
            sCRCNew = Me.Blob.ComputeSHA1(byOggetto)
            ' The SHA1 hashes decide whether anything changed; identical content, or no bytes
            ' read, returns True and leaves the row untouched.
            If sCRCDB <> sCRCNew Then
                rowBlob.Oggetto = byOggetto
                ' CI takes the CRC32 that Blob computed during the conversion above, and the text
                ' description is cleared.
                rowBlob.CI = Me.Blob.LastCRC32
                rowBlob.SetDSNull()
                Try
                    Dim fxRow As clFileStats.StatsRow
                    ' The Blob.FileStats being updated are the ones loaded for the selected blob
                    ' by priViewBlobDocument.
                    fxRow = Me.Blob.FileStats.Stats.FindByID(clFileInfo.enInfoType.FileSize.ToString)
                    If Not fxRow Is Nothing Then
                        fxRow.PropertyValue = CStr(rowBlob.Oggetto.Length) & " byte"
                    Else
                        Me.Blob.FileStats.Stats.AddStatsRow(clFileInfo.enInfoType.FileSize.ToString, _
                                                            "Dimensioni", CStr(rowBlob.Oggetto.Length) & " byte")
                    End If
                    fxRow = Me.Blob.FileStats.Stats.FindByID(clFileInfo.enInfoType.FileModificationDate.ToString)
                    If Not fxRow Is Nothing Then
                        fxRow.PropertyValue = Now.ToString
                    Else
                        Me.Blob.FileStats.Stats.AddStatsRow(clFileInfo.enInfoType.FileModificationDate.ToString, _
                                                            "Modificato", Now.ToString)
                    End If
                    fxRow = Me.Blob.FileStats.Stats.FindByID(clFileInfo.enInfoType.FileVersion.ToString)
                    If Not fxRow Is Nothing Then
                        Dim iVersion As Integer = 1
                        ' The version is 1 plus the numeric value in column 2 of the version row,
                        ' so "3" becomes "4"; a missing or non-numeric value gives 1, and a
                        ' missing row is added as "1".
                        If Not fxRow.IsNull(2) AndAlso IsNumeric(fxRow.Item(2)) Then
                            iVersion += CInt(fxRow.Item(2))
                        End If
                        fxRow.PropertyValue = iVersion.ToString
                    Else
                        Me.Blob.FileStats.Stats.AddStatsRow(clFileInfo.enInfoType.FileVersion.ToString, _
                                                            "Versione", "1")
                    End If
                    ' The updated statistics are written back into the blob's Note as text.
                    rowBlob.Note = Me.Blob.FileStats.WriteString
                    boRes = True
                Catch ex As Exception
                    BaseApp.Current.GlobalLogger.Append(ex)
                End Try
            Else
                boRes = True
            End If
        Else
            boRes = True

        End If

        Return boRes

    End Function

    ''' <summary>
    ''' Stores a new preview for the blob in Anteprima as JPEG. boAutoGenerate holds "True" or
    ''' "False" as text: False lets the user pick a picture, True derives the preview from the
    ''' resource itself.
    ''' </summary>
    Private Function priEditResourcePreview(ByVal rowBlob As cemfuDataSet.fraBLOBRow, ByVal boAutoGenerate As String) As Boolean

        Dim boRes As Boolean = False
        Try
            If Not rowBlob Is Nothing Then
                Dim imaPrev As Image = Nothing
                If Not CBool(boAutoGenerate) Then
                    Dim sFileName As String = String.Empty

                    If Me.priChooseObjectFromFile("PIC", sFileName, False) = System.Windows.Forms.DialogResult.OK Then
                        Using ima As Image = Image.FromFile(sFileName)
                        If Not ima Is Nothing Then
                            Try
                                ' The alpha channel is replaced before scaling; if that fails, the
                                ' picture is scaled as it is.
                                Me.Blob.ReplaceAlphaChannelWithColour(ima)
                                imaPrev = priGetObjectPreview(ima)
                            Catch ex As Exception
                                If imaPrev Is Nothing Then
                                    imaPrev = priGetObjectPreview(ima)
                                End If
                            End Try
                        End If
                        End Using
                    End If
                Else
                    Dim sTipo As String = If(rowBlob.IsTipoNull, String.Empty, rowBlob.Tipo)
                    Dim boIsLink As Boolean = False
                    If Not rowBlob.IsOggettoNull Then
                        ' Pictures stored as bytes are converted to an image and scaled.
                        If sTipo = "PIC" Or sTipo = "CAR" Then
                            Try
                                Dim imaObj As Image = Me.Blob.ConvertToImage(rowBlob.Oggetto)
                                imaPrev = priGetObjectPreview(imaObj)
                            Catch ex As Exception
                                imaPrev = Nothing
                            End Try
                        End If
                    Else
                        ' A blob without bytes counts as a link, so the preview made from the file
                        ' gets the link overlay.
                        boIsLink = True
                    End If
                    ' Without a picture preview, one is made from the file name in the loaded
                    ' statistics, based on its type.
                    If imaPrev Is Nothing Then
                        Dim rowStat As clFileStats.StatsRow = Me.Blob.FileStats.Stats.FindByID(clFileInfo.enInfoType.FileName.ToString)
                        If Not rowStat Is Nothing AndAlso Not rowStat.IsPropertyValueNull Then
                            imaPrev = priGetObjectPreview(rowStat.PropertyValue, sTipo, boIsLink)
                        End If
                    End If
                End If
                If Not imaPrev Is Nothing Then
                    rowBlob.Anteprima = Me.Blob.ConvertToByte(imaPrev, System.Drawing.Imaging.ImageFormat.Jpeg)
                End If
                ' Succeeds for any blob, even when no preview could be produced; a null blob
                ' returns False.
                boRes = True
            End If
        Catch ex As Exception
            boRes = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return boRes
    End Function


    ''' <summary>
    ''' Turns a resource row into a note: metadata are reset, the blob link is cleared, and the note
    ''' text is stored in PercorsoRisorsa, where priViewExternalDocument and
    ''' rtfEditorNote_RTFTextChanged read and write it.
    ''' </summary>
    Private Function priEditNoteText(ByVal rowExternalDocument As cemfuDataSet.docFTEsternoRow, ByVal sNoteContent As String) As Boolean

        Dim boRes As Boolean = False
        If Not rowExternalDocument Is Nothing Then
            rowExternalDocument.dtDoc = Now
            rowExternalDocument.SetdtFineNull()
            rowExternalDocument.SetFirmaNull()
            rowExternalDocument.flCifrato = False
            rowExternalDocument.flCompresso = False
            rowExternalDocument.flPwdLettura = False
            rowExternalDocument.flPwdScrittura = False
            rowExternalDocument.SetGUIDF_fraBLOBNull()
            rowExternalDocument.SetMansioneNull()
            rowExternalDocument.PercorsoRisorsa = sNoteContent
            boRes = True
        End If

        Return boRes

    End Function

#End Region

#Region " cancellazione "

    ''' <summary>
    ''' Cancel as the default answer means the user is asked for confirmation.
    ''' </summary>
    Private Function priDelResource(ByVal rowExternalDocument As cemfuDataSet.docFTEsternoRow) As Boolean

        Return priDelResource(rowExternalDocument, enMsgBoxResult.Cancel)

    End Function

    ''' <summary>
    ''' Deletes or reduces a resource. With a preset Yes or No no question is asked; with Cancel the
    ''' confirmation text is chosen from the blob's state. A null or already deleted row counts as
    ''' success.
    ''' </summary>
    Private Function priDelResource(ByVal rowExternalDocument As cemfuDataSet.docFTEsternoRow, ByVal iDefaultRisp As enMsgBoxResult) As Boolean

        Dim boRes As Boolean = False
        Try
            If Not rowExternalDocument Is Nothing _
                    AndAlso rowExternalDocument.RowState <> DataRowState.Deleted Then
                Dim rowBlob As cemfuDataSet.fraBLOBRow = rowExternalDocument.fraBLOBRow
                ' True when a blob exists but holds no bytes, that is a link or a file-sharing
                ' entry.
                Dim boNoRes As Boolean = Not rowBlob Is Nothing AndAlso rowBlob.IsOggettoNull
                Dim boShowMsg As Boolean = False
                Dim iRisp As enMsgBoxResult = iDefaultRisp
                ' Event 12070 is used when there are bytes or no blob, 12072 when the blob's
                ' statistics mention FS.URL, and 12071 otherwise.
                Select Case iRisp
                    Case enMsgBoxResult.Cancel    'Indica di chiedere conferma all'utente
                        If Not boNoRes Then
                            boShowMsg = BaseApp.Current.EventMan.Generate(12070)
                        Else
                            Dim sNote As String = If(rowBlob Is Nothing, _
                                          String.Empty, _
                                          If(rowBlob.IsNoteNull, _
                                             String.Empty, _
                                             rowBlob.Note.Trim))
                            If sNote.Contains("FS.URL") Then
                                boShowMsg = BaseApp.Current.EventMan.Generate(12072)
                            Else
                                boShowMsg = BaseApp.Current.EventMan.Generate(12071)
                            End If
                        End If
                        If boShowMsg Then
                            iRisp = BaseApp.Current.EventMan.Display()
                        End If
                End Select
                ' The current blob link is passed by reference, and priDelResourceObject returns
                ' the link the resource should keep.
                Dim _gGUIDF_fraBLOB As Guid = If(rowExternalDocument.IsGUIDF_fraBLOBNull, _
                                                Guid.Empty, _
                                                rowExternalDocument.GUIDF_fraBLOB)
                ' An empty link (the Yes answer) deletes the resource row; a non-empty one (No)
                ' relinks it to the byte-less placeholder blob. When the user declines,
                ' priDelResourceObject returns False and the rows stay, yet this method still
                ' returns True.
                If Me.priDelResourceObject(rowBlob, iRisp, _gGUIDF_fraBLOB) Then
                    If _gGUIDF_fraBLOB = Guid.Empty Then
                        rowExternalDocument.SetGUIDF_fraBLOBNull()
                        rowExternalDocument.Delete()
                    Else
                        rowExternalDocument.GUIDF_fraBLOB = _gGUIDF_fraBLOB
                    End If
                End If
                boRes = True
            Else
                boRes = True
            End If
        Catch ex As Exception
            boRes = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return boRes

    End Function

    ''' <summary>
    ''' Handles the blob side of a deletion. Yes deletes the blob only if it was added in this
    ''' session and returns an empty GUID. Any answer other than Yes or No returns False and leaves
    ''' gNewGuid unchanged.
    ''' </summary>
    Private Function priDelResourceObject(ByVal rowBlob As cemfuDataSet.fraBLOBRow, ByVal iDefaultRisp As enMsgBoxResult, ByRef gNewGuid As Guid) As Boolean

        Dim boRes As Boolean = False
        Try
            If iDefaultRisp = enMsgBoxResult.Yes Then
                If Not rowBlob Is Nothing AndAlso rowBlob.RowState = DataRowState.Added Then
                    rowBlob.Delete()
                End If
                gNewGuid = Guid.Empty
                boRes = True

            ElseIf iDefaultRisp = enMsgBoxResult.No Then
                ' No keeps a byte-less blob: a blob added in this session just loses its bytes and
                ' keeps its GUID, while a stored blob is left alone and a new placeholder row with
                ' a fresh GUID is created.
                If Not rowBlob Is Nothing AndAlso rowBlob.RowState = DataRowState.Added Then
                    rowBlob.SetOggettoNull()
                    gNewGuid = rowBlob.GUID
                Else
                    Dim ds As cemfuDataSet = DirectCast(Me.ConsumerDataSource, cemfuDataSet)
                    Dim rowNewBlob As cemfuDataSet.fraBLOBRow = ds.fraBLOB.NewfraBLOBRow
                    gNewGuid = Guid.NewGuid
                    rowNewBlob.GUID = gNewGuid
                    ' The placeholder copies SYS (null becomes False), Tipo (null becomes "USR"),
                    ' CI, DS and the preview, but no bytes.
                    rowNewBlob.SYS = (Not rowBlob.IsSYSNull) AndAlso rowBlob.SYS
                    rowNewBlob.Tipo = If(rowBlob.IsTipoNull, "USR", rowBlob.Tipo)
                    rowNewBlob.SetOggettoNull()
                    If Not rowBlob.IsCINull Then
                        rowNewBlob.CI = rowBlob.CI
                    Else
                        rowNewBlob.SetCINull()
                    End If
                    If Not rowBlob.IsDSNull Then
                        rowNewBlob.DS = rowBlob.DS
                    Else
                        rowNewBlob.SetDSNull()
                    End If
                    If Not rowBlob.IsAnteprimaNull Then
                        rowNewBlob.Anteprima = rowBlob.Anteprima
                    Else
                        rowNewBlob.SetAnteprimaNull()
                    End If
                    If rowNewBlob.RowState = DataRowState.Detached Then
                        ds.fraBLOB.AddfraBLOBRow(rowNewBlob)
                    End If

                End If
                boRes = True
            End If
        Catch ex As Exception
            boRes = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return boRes
    End Function

#End Region

#Region " utilizzo "

    ''' <summary>
    ''' Opens the selected resource with the verb "open", or "openas" when boOpenWith is set.
    ''' </summary>
    Private Function priOpenResource(ByVal boReadOnly As Boolean, ByVal boOpenWith As Boolean) As Boolean

        Dim boRes As Boolean
        Dim sVerb As String = "open"
        If boOpenWith Then
            sVerb &= "as"
        End If

        ' On failure the pending event is displayed, and a Yes answer retries as plain text; the
        ' string "notepad.exe" is a marker the verb overload handles specially.
        If Not priOpenResource(boReadOnly, sVerb) Then
            If BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes Then
                boRes = priOpenResource(boReadOnly, "notepad.exe")
            Else
                boRes = False
            End If
        Else
            boRes = True
        End If

        Return boRes
    End Function

    ''' <summary>
    ''' Exports the selected blob to a temporary file and launches it with sVerb. The file name and
    ''' extension come from the FileStats loaded for the selected blob.
    ''' </summary>
    Private Function priOpenResource(ByVal boReadOnly As Boolean, ByVal sVerb As String) As Boolean

        Const STR_NAME As String = "<senzanome>"
        Dim boRes As Boolean = True
        Try
            If Not Me.SelectedBlobDocument Is Nothing _
                    AndAlso Not Me.SelectedExternalDocument Is Nothing Then
                'Recupero il nome file
                Dim sName As String = BaseApp.GetString(STR_NAME)
                Dim sType As String = String.Empty
                ' The text retry forces the TXT type and an empty verb, so the file opens with the
                ' default action for that extension.
                If sVerb = "notepad.exe" Then
                    sType = "TXT"
                    sVerb = String.Empty
                Else
                    Dim rowStat As clFileStats.StatsRow = Me.Blob.FileStats.Stats.FindByID(clFileInfo.enInfoType.FileExtension.ToString)
                    If Not rowStat Is Nothing AndAlso Not rowStat.IsPropertyValueNull Then
                        sType = rowStat.PropertyValue
                    End If
                    rowStat = Me.Blob.FileStats.Stats.FindByID(clFileInfo.enInfoType.FileName.ToString)
                    If Not rowStat Is Nothing AndAlso Not rowStat.IsPropertyValueNull Then
                        sName = rowStat.PropertyValue
                    End If
                End If


                ' With no known extension nothing is launched, and event 12321 is raised with the
                ' name.
                If Not String.IsNullOrEmpty(sType) Then

                    Dim iRisp As enMsgBoxResult = enMsgBoxResult.Yes
                    ' Read-only opening is confirmed first through event 12320; declining returns
                    ' True, so no error is shown.
                    If boReadOnly Then
                        If BaseApp.Current.EventMan.Generate(12320, sName) Then
                            iRisp = BaseApp.Current.EventMan.Display
                        End If
                    End If
                    If iRisp = enMsgBoxResult.Yes Then
                        Dim sFile As String = TempFiles.AddFile(sType)

                        ' The export writes only stored bytes: RTF or TXT blobs, and blobs without
                        ' bytes, produce no file, so nothing is launched.
                        If priSaveObjectToFile(Me.SelectedExternalDocument, Me.SelectedBlobDocument, sFile) AndAlso IO.File.Exists(sFile) Then
                            Dim si As ProcessStartInfo = New ProcessStartInfo(sFile)
                            Dim psProc As Process = New Process
                            ' "openas" shows the system error dialog if launching fails.
                            If sVerb = "openas" Then
                                si.ErrorDialog = True
                            Else
                                ' A verb the file type does not list in ProcessStartInfo.Verbs is
                                ' replaced by an empty verb, that is the default action. Case is
                                ' ignored, so "PrintTo" matches "printto".
                                sVerb = sVerb.Trim.ToLowerInvariant
                                If Not String.IsNullOrEmpty(sVerb) Then
                                    Dim sVerbs() As String = si.Verbs

                                    Dim boIsKnownVerb As Boolean = False
                                    For Each sSupportedVerb As String In sVerbs
                                        If sSupportedVerb.ToLowerInvariant = sVerb Then
                                            boIsKnownVerb = True
                                            Exit For
                                        End If
                                    Next
                                    If Not boIsKnownVerb Then
                                        sVerb = String.Empty
                                    End If
                                End If
                            End If
                            si.Verb = sVerb
                            si.WindowStyle = ProcessWindowStyle.Maximized
                            psProc.StartInfo = si
                            psProc.Start()
                            boRes = True
                            ' For editing, the parent window is minimized and disabled while the
                            ' modal wait window is open. On OK the edited temporary file is read
                            ' back into the blob, and reselecting the blob refreshes the preview
                            ' and statistics.
                            If Not boReadOnly Then
                                '## gestione lock manuale della risorsa in modifica
                                Dim fsCurrentWindowState As FormWindowState = MyBase.ParentForm.WindowState
                                Dim frmWait As frmResourceWait = New frmResourceWait
                                Dim iDialogResult As DialogResult
                                MyBase.ParentForm.WindowState = FormWindowState.Minimized
                                MyBase.ParentForm.Enabled = False
                                iDialogResult = frmWait.ShowDialog(Me)
                                MyBase.ParentForm.WindowState = fsCurrentWindowState
                                MyBase.ParentForm.Enabled = True

                                If (iDialogResult = System.Windows.Forms.DialogResult.OK) AndAlso _
                                    priEditResourceObject(Me.SelectedBlobDocument, sFile) Then
                                    Me.SelectedBlobDocument = Me.SelectedBlobDocument
                                End If
                            End If
                        End If
                    Else
                        boRes = True
                    End If
                Else
                    BaseApp.Current.EventMan.Generate(12321, sName)
                    boRes = False
                End If
            End If
        Catch ex As Exception
            BaseApp.Current.EventMan.Generate(BaseApp.GetString("Si è verificata un'eccezione nel corso dell'apertura della risorsa esterna"), ex)
            boRes = False
        End Try

        Return boRes

    End Function

    ''' <summary>
    ''' Opens the original file recorded as FullFileName in the loaded statistics, if it still
    ''' exists. Event 12323 is raised for a missing file, 12324 when no path is recorded and 12325
    ''' on an exception.
    ''' </summary>
    Private Function priOpenResourceOriginal() As Boolean

        Dim boRes As Boolean = True
        Dim sFileName As String = String.Empty
        Try
            If Not Me.SelectedBlobDocument Is Nothing _
                    AndAlso Not Me.SelectedExternalDocument Is Nothing Then

                Dim rowStat As clFileStats.StatsRow = Me.Blob.FileStats.Stats.FindByID(clFileInfo.enInfoType.FullFileName.ToString)
                If Not rowStat Is Nothing AndAlso Not rowStat.IsPropertyValueNull Then
                    sFileName = rowStat.PropertyValue
                    If IO.File.Exists(sFileName) Then
                        Me.ParentForm.WindowState = FormWindowState.Minimized
                        BaseApp.OpenURL(sFileName)
                        boRes = True
                    Else
                        boRes = False
                        BaseApp.Current.EventMan.Generate(12323, sFileName)
                    End If
                Else
                    boRes = False
                    BaseApp.Current.EventMan.Generate(12324)
                End If

            End If
        Catch ex As Exception
            boRes = False
            BaseApp.Current.EventMan.Generate(12325, ex, sFileName)
        End Try

        Return boRes

    End Function

#End Region

#Region " Visualizzazione "

    ''' <summary>
    ''' Same ordering as AfterSelect: the system flag is set before the document, because the
    ''' document setter reads it.
    ''' </summary>
    Private Sub priViewNode(ByVal nSelectedNode As NodeOrderedFT)
        Me.IsSelectedDocumentSystem = If(nSelectedNode Is Nothing, True, nSelectedNode.IsSistema)
        Me.SelectedDocument = DirectCast(If(nSelectedNode Is Nothing, Nothing, nSelectedNode.CurrentRow), cemfuDataSet.FascicoloTecnicoRow)

    End Sub

    ''' <summary>
    ''' Fills the title boxes and the structure bar for the document and selects its resource. The
    ''' TextChanged handlers are removed first and added again at the end, so filling the boxes does
    ''' not write back, and repeated calls leave exactly one subscription.
    ''' </summary>
    Private Sub priViewDocument(ByVal rowDocument As cemfuDataSet.FascicoloTecnicoRow)

        RemoveHandler Me.txtCodice.TextChanged, AddressOf Me.txt_TextChanged
        RemoveHandler Me.txtTitolo.TextChanged, AddressOf Me.txt_TextChanged

        ' Without a document every editor is cleared and read-only, the blob bar is hidden and the
        ' resource selection is cleared.
        If rowDocument Is Nothing Then
            Me.barStruttura.Enabled = False
            Me.txtCodice.Text = String.Empty
            Me.txtCodice.ReadOnly = True

            Me.txtTitolo.Text = String.Empty
            Me.txtTitolo.ReadOnly = True
            Me.barBlob.Visible = False

            Me.cMainSplitExtender.DetailPanel.EmptyMessagePictureClickEventHandler = Nothing
            Me.cMainSplitExtender.DetailPanel.EmptyMessage = BaseApp.GetString("Nessun documento selezionato")
            Me.cMainSplitExtender.DetailPanel.EmptyMessagePicture = Nothing

            Me.SelectedExternalDocument = Nothing
        Else
            ' The resource shares the document's GUID, so there is at most one per document.
            Dim rowExternalDocument As cemfuDataSet.docFTEsternoRow = DirectCast(Me.ConsumerDataSource, cemfuDataSet).docFTEsterno.FindByGUID(rowDocument.GUID)

            Dim sCI As String = If(rowDocument.IsCINull, String.Empty, rowDocument.CI.Trim)
            Me.barStruttura.Enabled = Me.EnableControls

            ' On a system node the structure commands that insert around it, nest into it or edit
            ' it are disabled, the title is read-only, and the code can be changed only when one
            ' already exists and editing is allowed.
            If Me.IsSelectedDocumentSystem Then
                Me.barStruttura.CommandEnabled(enGenericTreeStructureEditCommandTypes.Before Or _
                                               enGenericTreeStructureEditCommandTypes.Top Or _
                                               enGenericTreeStructureEditCommandTypes.Nest Or _
                                               enGenericTreeStructureEditCommandTypes.Edit) = False
                Me.barStruttura.CommandEnabled(enGenericTreeStructureEditCommandTypes.After Or _
                                               enGenericTreeStructureEditCommandTypes.Nest Or _
                                               enGenericTreeStructureEditCommandTypes.Edit) = False
                Me.txtCodice.ReadOnly = (String.IsNullOrEmpty(sCI) OrElse Not Me.EnableControls)
                Me.txtTitolo.ReadOnly = True
            Else
                Me.barStruttura.CommandEnabled(enGenericTreeStructureEditCommandTypes.Before Or _
                                               enGenericTreeStructureEditCommandTypes.Top Or _
                                               enGenericTreeStructureEditCommandTypes.Nest Or _
                                               enGenericTreeStructureEditCommandTypes.Edit) = Me.EnableControls
                Me.barStruttura.CommandEnabled(enGenericTreeStructureEditCommandTypes.After Or _
                                               enGenericTreeStructureEditCommandTypes.Nest Or _
                                               enGenericTreeStructureEditCommandTypes.Edit) = Me.EnableControls
                ' User nodes follow EnableControls for both boxes and for the structure commands.
                Me.txtCodice.ReadOnly = Not Me.EnableControls
                Me.txtTitolo.ReadOnly = Not Me.EnableControls
            End If

            Me.txtCodice.Text = sCI
            Me.txtTitolo.Text = If(rowDocument.IsTitoloNull, String.Empty, rowDocument.Titolo)

            Me.barBlob.Visible = True
            ' When editing is allowed, the empty detail area invites a click that attaches a new
            ' resource.
            If Me.EnableControls Then
                Me.cMainSplitExtender.DetailPanel.EmptyMessage = BaseApp.GetString("Fai click per allegare una risorsa")
                If Me.cMainSplitExtender.DetailPanel.EmptyMessagePicture Is Nothing Then
                    Me.cMainSplitExtender.DetailPanel.EmptyMessagePicture = absIconManager.Current.GetSingleResourceImage("tbrNewResource", enIconSize.Size256x256)
                End If
                Me.cMainSplitExtender.DetailPanel.EmptyMessagePictureClickEventHandler = Nothing
                Me.cMainSplitExtender.DetailPanel.EmptyMessagePictureClickEventHandler = AddressOf cMainSplitExtender_EmptyMessagePictureClick
            Else
                Me.cMainSplitExtender.DetailPanel.EmptyMessagePictureClickEventHandler = Nothing
                Me.cMainSplitExtender.DetailPanel.EmptyMessage = BaseApp.GetString("Nessuna risorsa allegata")
                Me.cMainSplitExtender.DetailPanel.EmptyMessagePicture = Nothing
            End If

            Me.SelectedExternalDocument = rowExternalDocument
        End If
        AddHandler Me.txtCodice.TextChanged, AddressOf Me.txt_TextChanged
        AddHandler Me.txtTitolo.TextChanged, AddressOf Me.txt_TextChanged

    End Sub

    Private Sub priViewExternalDocument(ByVal rowExternalDocument As cemfuDataSet.docFTEsternoRow)

        ' Without a resource the blob selection is cleared and the detail area is emptied, so its
        ' empty message shows.
        If rowExternalDocument Is Nothing Then
            Me.SelectedBlobDocument = Nothing
            Me.cMainSplitExtender.DetailPanel.InnerSplitterContainer = Nothing
            Me.cMainSplitExtender.DetailPanel.InnerControl = Nothing
        Else
            Dim rowBlob As cemfuDataSet.fraBLOBRow = rowExternalDocument.fraBLOBRow
            ' With a blob, selecting it runs priViewBlobDocument, and the detail shows the nested
            ' split with the preview on top.
            If Not rowBlob Is Nothing Then
                Me.SelectedBlobDocument = rowBlob
                Me.cMainSplitExtender.DetailPanel.InnerSplitterContainer = Me.cNodeSplitExtender
            Else
                Me.SelectedBlobDocument = Nothing
                ' Without a blob the resource is a note whose text is kept in PercorsoRisorsa.
                Dim sNote As String = If(rowExternalDocument.IsPercorsoRisorsaNull, String.Empty, rowExternalDocument.PercorsoRisorsa)
                Try
                    ' The change handler is removed while loading, so that loading does not write
                    ' the text back into the row; Finally attaches it again.
                    RemoveHandler rtfEditorNote.RTFTextChanged, AddressOf rtfEditorNote_RTFTextChanged
                    If String.IsNullOrEmpty(sNote) Then
                        rtfEditorNote.Rtf = sEmptyRTF
                    Else
                        ' Text that starts with an RTF header is loaded as RTF; anything else is
                        ' placed as plain text over the blank RTF note.
                        If sNote.StartsWith("{\rtf") Then
                            rtfEditorNote.Rtf = sNote
                        Else
                            rtfEditorNote.Rtf = sEmptyRTF
                            rtfEditorNote.Text = sNote
                        End If
                    End If
                Catch ex As Exception
                    ' fallback di sicurezza, se la precedente istruzione provoca errore
                    rtfEditorNote.Text = sNote
                Finally
                    AddHandler rtfEditorNote.RTFTextChanged, AddressOf rtfEditorNote_RTFTextChanged
                End Try
                Me.cMainSplitExtender.DetailPanel.InnerControl = rtfEditorNote
            End If
        End If
    End Sub

    Private Sub priViewBlobDocument(ByVal rowBlob As cemfuDataSet.fraBLOBRow)

        If rowBlob Is Nothing Then
            ' With no blob only New is offered, and only when editing is allowed; New, Open and
            ' Save stay visible.
            Me.EnabledResourceCommands = CType(If(Me.EnableControls, enResourceCommands.[New], enResourceCommands.None), enResourceCommands)
            Me.VisibleResourceCommands = enResourceCommands.[New] Or enResourceCommands.Open Or enResourceCommands.Save
        Else
            ' Base masks: Open and Delete are enabled when editing is allowed, New and Delete are
            ' visible.
            Dim iEnabled As enResourceCommands = CType(If(Me.EnableControls, enResourceCommands.Open Or enResourceCommands.Delete, enResourceCommands.None), enResourceCommands)
            Dim sTipo As String = If(rowBlob.IsTipoNull, "USR", rowBlob.Tipo.ToUpperInvariant)
            Dim sNote As String = If(rowBlob.IsNoteNull, String.Empty, rowBlob.Note.Trim)
            Dim iVisible As enResourceCommands = enResourceCommands.[New] Or enResourceCommands.Delete
            ' A blob without bytes offers the original file, enabled only when editing is allowed.
            If rowBlob.IsOggettoNull Then
                If Me.EnableControls Then
                    iEnabled = iEnabled Or enResourceCommands.OpenOriginal
                End If
                iVisible = iVisible Or enResourceCommands.OpenOriginal
            Else
                ' esiste il BLOB locale
                iEnabled = iEnabled Or enResourceCommands.Save
                ' With stored bytes Save is enabled even in read-only mode, and Open and Save are
                ' shown. For example, an editable PIC with bytes ends with an enabled mask of 2 +
                ' 8 + 4 = 14 and a visible mask of 15.
                iVisible = iVisible Or enResourceCommands.Open Or enResourceCommands.Save
            End If

            ' Loads the blob's statistics into the shared FileStats, which the open, save and
            ' preview methods read later.
            Me.Blob.FileStats.ReadString(sNote)
            Me.uEditorAnteprima.Anteprima = If(rowBlob.IsAnteprimaNull, Nothing, Me.Blob.ConvertToImage(rowBlob.Anteprima))
            Me.uEditorAnteprima.FileStats = Me.Blob.FileStats
            ' The blob type picks the lower pane: RTF and TXT show the DS text in the note editor,
            ' PIC and CAR show the image editor, RPT shows a cached report preview, and any other
            ' type collapses the pane.
            Select Case sTipo
                Case "RTF", "TXT"
                    Dim sRTF As String = If(rowBlob.IsDSNull, String.Empty, rowBlob.DS)
                    Try
                        RemoveHandler rtfEditorNote.RTFTextChanged, AddressOf rtfEditorNote_RTFTextChanged
                        If String.IsNullOrEmpty(sRTF) Then
                            rtfEditorNote.Rtf = sEmptyRTF
                        Else
                            If sRTF.StartsWith("{\rtf") Then
                                rtfEditorNote.Rtf = sRTF
                            Else
                                rtfEditorNote.Rtf = sEmptyRTF
                                rtfEditorNote.Text = sRTF
                            End If
                        End If
                    Catch ex As Exception
                        ' fallback di sicurezza, se la precedente istruzione provoca errore
                        rtfEditorNote.Text = sRTF
                    Finally
                        AddHandler rtfEditorNote.RTFTextChanged, AddressOf rtfEditorNote_RTFTextChanged
                    End Try
                    Me.cNodeSplitExtender.DetailPanel.InnerControl = rtfEditorNote
                    If Me.cNodeSplitExtender.DetailPanel.Collapsed Then
                        Me.cNodeSplitExtender.DetailPanel.Collapsed = False
                    End If
                Case "PIC", "CAR"
                    '## gestione dei Blob CAR e PIC uniformata
                    Dim sDS As String = If(rowBlob.IsDSNull, String.Empty, rowBlob.DS)
                    ' The image editor reuses the preview already decoded for the upper pane.
                    Me.uEditorOggetto.Anteprima = Me.uEditorAnteprima.Anteprima
                    Me.uEditorOggetto.Oggetto = If(rowBlob.IsOggettoNull, Nothing, Me.Blob.ConvertToImage(rowBlob.Oggetto))
                    Me.uEditorOggetto.Testo = sDS
                    Me.cNodeSplitExtender.DetailPanel.InnerControl = Me.uEditorOggetto

                    If Me.cNodeSplitExtender.DetailPanel.Collapsed Then
                        Me.cNodeSplitExtender.DetailPanel.Collapsed = False
                    End If
                Case "RPT"
                    ' A report is rendered once per blob GUID: it is exported to a temporary file
                    ' and loaded into the preview manager created after sync, and the result is
                    ' cached.
                    Dim reportPreview As ucPreview = Me.ReportResourcePreview(Me.SelectedBlobDocument.GUID)
                    If reportPreview Is Nothing Then
                        Try

                            frmLoadingWaitWin.ShowWaitWin()

                            Dim _fileName As String
                            _fileName = TempFiles.AddFile(sTipo)

                            If Me.priSaveObjectToFile(Me.SelectedExternalDocument, Me.SelectedBlobDocument, _fileName) AndAlso _
                                        IO.File.Exists(_fileName) Then

                                reportPreview = DirectCast(Me.ReportManagerResources.PrintPreviewControl(_fileName, Nothing), ucPreview)
                                If Not reportPreview Is Nothing Then
                                    reportPreview.DisplayToolbar = True
                                    Me.ReportResourcePreview(Me.SelectedBlobDocument.GUID) = reportPreview
                                End If
                            End If

                        Catch ex As Exception
                            BaseApp.Current.GlobalLogger.Append(ex)
                        Finally
                            frmLoadingWaitWin.CloseForm()
                        End Try
                    End If
                    ' Without a preview the lower pane is emptied and collapsed.
                    If Not reportPreview Is Nothing Then
                        Me.cNodeSplitExtender.DetailPanel.InnerControl = reportPreview

                        If Me.cNodeSplitExtender.DetailPanel.Collapsed Then
                            Me.cNodeSplitExtender.DetailPanel.Collapsed = False
                        End If

                    Else
                        Me.cNodeSplitExtender.DetailPanel.InnerControl = Nothing

                        If Me.cNodeSplitExtender.DetailPanel.Collapsed = False Then
                            Me.cNodeSplitExtender.DetailPanel.Collapsed = True
                        End If
                    End If
                    ' For reports, the enabled mask is replaced: Delete, plus OpenOriginal when
                    ' there are no bytes; nothing is enabled in read-only mode.
                    If Me.EnableControls Then
                        iEnabled = If(rowBlob.IsOggettoNull, _
                                      enResourceCommands.OpenOriginal Or enResourceCommands.Delete, _
                                      enResourceCommands.Delete)
                    Else
                        iEnabled = enResourceCommands.None
                    End If

                Case Else
                    ' Blob binari Office o altro: solo anteprima, nessun documento nel visualizzatore
                    Me.cNodeSplitExtender.DetailPanel.InnerControl = Nothing

                    If Me.cNodeSplitExtender.DetailPanel.Collapsed = False Then
                        Me.cNodeSplitExtender.DetailPanel.Collapsed = True
                    End If

            End Select
            ' A file-sharing URL in the statistics adds Download to both masks, whatever
            ' EnableControls says.
            If sNote.Contains("FS.URL") Then
                iVisible = iVisible Or enResourceCommands.Download
                iEnabled = iEnabled Or enResourceCommands.Download
            End If

            Me.EnabledResourceCommands = iEnabled
            Me.VisibleResourceCommands = iVisible

        End If
    End Sub

#End Region

#Region " Interazioni con le risorse esterne "

    ''' <summary>
    ''' Shows an open dialog filtered for sTipo. sFileName is in and out: the initial name goes in
    ''' and the chosen file comes out. boIsLink comes out False unless the extended dialog lets the
    ''' user choose a link.
    ''' </summary>
    Private Function priChooseObjectFromFile(ByVal sTipo As String, ByRef sFileName As String, ByRef boIsLink As Boolean) As DialogResult

        Dim retResult As DialogResult = System.Windows.Forms.DialogResult.None

        ' The extended dialog with the link option is used only without file sharing, when the
        ' FTExtendedDialog setting is on, and never for text or picture types.
        Dim bolTipo As Boolean = If(Me.FSProfile Is Nothing, _
                                    My.Settings.FTExtendedDialog, _
                                    False)
        Dim sSearch As String = String.Empty
        ' Text types share the "WRI" filter and pictures the "PIC" filter; DOC, XLS, PPT and PDF
        ' have their own filter, and anything else gets the "*.*" filter.
        Select Case sTipo
            Case "RTF", "TXT"
                sSearch = BaseApp.Current.GetDialogFilter("WRI")
                bolTipo = False
            Case "PIC", "CAR"
                sSearch = BaseApp.Current.GetDialogFilter("PIC")
                bolTipo = False
            Case "DOC", "XLS", "PPT", "PDF"
                sSearch = BaseApp.Current.GetDialogFilter(sTipo)
            Case Else
                sSearch = BaseApp.Current.GetDialogFilter("*.*")
        End Select
        If bolTipo Then
            Try

                Using ucD As UI.ucDialogOpenAsLink = New UI.ucDialogOpenAsLink
                    ucD.FileDlgCaption = BaseApp.GetString("Aggiungi risorsa esterna")
                    ucD.FileDlgFilter = sSearch
                    ucD.FileDlgFilterIndex = 0
                    ucD.Link = boIsLink
                    ucD.FileDlgFileName = sFileName

                    retResult = ucD.ShowDialog(Me)
                    sFileName = ucD.FileDlgFileName
                    boIsLink = ucD.Link
                End Using
            Catch ex As Exception
                bolTipo = False
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End If
        ' Also reached when the extended dialog fails; the plain dialog never offers links.
        If Not bolTipo Then

            Try
                boIsLink = False
                Using oDlgS As OpenFileDialog = New OpenFileDialog
                    oDlgS.Title = BaseApp.GetString("Aggiungi risorsa esterna")
                    oDlgS.Filter = sSearch
                    oDlgS.FilterIndex = 0

                    retResult = oDlgS.ShowDialog(Me)
                    sFileName = oDlgS.FileName
                End Using
            Catch ex As Exception
                retResult = System.Windows.Forms.DialogResult.None
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End If

        Return retResult

    End Function


    ''' <summary>
    ''' Fills a blob from a local file. Tipo and the statistics text in Note are always set; how the
    ''' content is stored depends on the type, and the preview is stored as JPEG or set to null.
    ''' </summary>
    Private Function priSaveObjectToDB(ByVal rowBlob As cemfuDataSet.fraBLOBRow, ByVal sTipo As String, ByVal sFileName As String, ByVal boIsLink As Boolean) As Boolean

        Dim boRes As Boolean = False
        If Not rowBlob Is Nothing Then
            Dim rowPrev As Image = Nothing
            rowBlob.Tipo = sTipo
            rowBlob.Note = priGetFileInfoXML(sFileName)
            Select Case sTipo
                Case "PIC", "CAR"
                    Using iObj As Image = Image.FromFile(sFileName)
                    If Not iObj Is Nothing Then
                        Try
                            ' Pictures are stored re-encoded as JPEG after their alpha channel is
                            ' replaced; if that fails, the raw image is converted instead. CI
                            ' takes the CRC32 Blob computed during the conversion.
                            Dim imaClean As Image = Me.Blob.ReplaceAlphaChannelWithColour(iObj)
                            rowBlob.Oggetto = Me.Blob.ConvertToByte(imaClean, System.Drawing.Imaging.ImageFormat.Jpeg)
                            rowBlob.CI = Me.Blob.LastCRC32
                            rowBlob.SetDSNull()
                            rowPrev = priGetObjectPreview(iObj)
                        Catch ex As Exception
                            rowBlob.Oggetto = Me.Blob.ConvertToByte(iObj)
                            rowBlob.CI = Me.Blob.LastCRC32
                            rowBlob.SetDSNull()
                            If rowPrev Is Nothing Then
                                rowPrev = priGetObjectPreview(iObj)
                            End If
                        End Try
                    End If
                    End Using
                Case "RTF", "TXT"
                    ' Text files go into DS with no bytes. CI is the file's CRC32 in upper-case
                    ' hex with no leading zeros, for example 255 gives "FF".
                    Using sr As IO.StreamReader = New IO.StreamReader(sFileName, True)
                        rowBlob.DS = sr.ReadToEnd
                        rowBlob.CI = Me.Blob.CRC32.GetCRC32(sFileName, False).ToString("X")
                    End Using
                    rowBlob.SetOggettoNull()
                Case Else
                    ' The link choice is saved as the default for the next attachment.
                    My.Settings.FTLinkFile = boIsLink
                    My.Settings.Save()
                    ' A link stores no bytes, only the file's CRC32, and its preview gets the link
                    ' overlay.
                    If Not boIsLink Then
                        rowBlob.Oggetto = Me.Blob.ConvertToByte(sFileName, False)
                        rowBlob.CI = Me.Blob.LastCRC32
                    Else
                        rowBlob.SetOggettoNull()
                        rowBlob.CI = Me.Blob.CRC32.GetCRC32(sFileName, False).ToString("X")
                    End If
                    rowBlob.SetDSNull()
                    rowPrev = priGetObjectPreview(sFileName, sTipo, boIsLink)
            End Select


            If rowPrev Is Nothing Then
                rowBlob.SetAnteprimaNull()
            Else
                rowBlob.Anteprima = Me.Blob.ConvertToByte(rowPrev, System.Drawing.Imaging.ImageFormat.Jpeg)
            End If
            boRes = True
        End If
        Return boRes

    End Function

    ''' <summary>
    ''' Lets the user save the selected resource under a name and type taken from the loaded
    ''' statistics, either from stored bytes or through a file-sharing download. Cancelling the
    ''' dialog returns True.
    ''' </summary>
    Private Function priSaveObjectToFile(ByVal rowExternalDocument As cemfuDataSet.docFTEsternoRow, ByVal rowBlob As cemfuDataSet.fraBLOBRow) As Boolean

        Dim boRes As Boolean = False
        If Not rowExternalDocument Is Nothing AndAlso Not rowBlob Is Nothing Then

            'Esternalizzo i dati contenuti nella colonna Oggetto in formato originale:
            'il nome file e il tipo vengono recuperati dalle statistiche del file

            Dim boCanPerform As Boolean = True
            ' With file sharing, downloads must be allowed; otherwise event 9965 is raised and
            ' nothing is saved.
            If Not Me.FSProfile Is Nothing AndAlso Not Me.FSProfile.CanDownload Then
                BaseApp.Current.EventMan.Generate(9965, Me.FSProfile.CI)
                boCanPerform = False
            End If

            If boCanPerform Then
                Dim rowFileName As clFileStats.StatsRow = Me.Blob.FileStats.Stats.FindByID(clFileInfo.enInfoType.FileName.ToString)
                Dim rowType As clFileStats.StatsRow = Me.Blob.FileStats.Stats.FindByID(clFileInfo.enInfoType.FileExtension.ToString)
                Dim rowTypeDescr As clFileStats.StatsRow = Me.Blob.FileStats.Stats.FindByID(clFileInfo.enInfoType.FileType.ToString)
                Dim rowFSUrl As clFileStats.StatsRow = Me.Blob.FileStats.Stats.FindByID("FS.URL")

                Dim sName As String = If(rowFileName Is Nothing, _
                                         String.Empty, _
                                         rowFileName.PropertyValue)

                ' A missing extension becomes ".*" with the localized "all files" description, and
                ' then gives no default extension.
                Dim sExtension As String = If(rowType Is Nothing, _
                                         ".*", _
                                         rowType.PropertyValue)

                Dim sTypeDescr As String = If(rowTypeDescr Is Nothing, _
                                              BaseApp.GetString("Tutti i file"), _
                                              rowTypeDescr.PropertyValue)

                Dim sFSUrl As String = If(rowFSUrl Is Nothing, _
                                          String.Empty, _
                                          rowFSUrl.PropertyValue)

                ' se non c'e' un profilo file sharing abilitato ma al documento e' collegata una URL
                ' non posso procedere col salvataggio sul file system della macchina utente
                If Me.FSProfile Is Nothing AndAlso Not String.IsNullOrEmpty(sFSUrl) Then
                    ' A resource that lives on a file-sharing server cannot be saved without an
                    ' active profile.
                    BaseApp.Current.EventMan.Generate(9966, sFSUrl)
                    boCanPerform = False
                End If

                If boCanPerform Then

                    ' For example, the description "Image" with the extension ".png" gives "Image
                    ' (*.PNG)|*.png".
                    Dim sFilter As String = String.Format("{0} (*{1})|*{2}", sTypeDescr, sExtension.ToUpperInvariant, sExtension)
                    Using ofs As SaveFileDialog = New SaveFileDialog
                        ofs.Title = BaseApp.GetString("Salva risorsa su file esterno")
                        ofs.DefaultExt = If(sExtension = ".*", _
                                            String.Empty, _
                                            sExtension)
                        ofs.FileName = sName
                        ofs.Filter = sFilter
                        If ofs.ShowDialog = System.Windows.Forms.DialogResult.OK _
                                AndAlso Not String.IsNullOrEmpty(ofs.FileName) Then
                            ' Stored bytes are written directly; a URL starts an asynchronous
                            ' download that opens the file once it arrives.
                            If String.IsNullOrEmpty(sFSUrl) Then
                                boRes = Me.priSaveObjectToFile(rowExternalDocument, rowBlob, ofs.FileName)
                            Else
                                ' invochiamo routine apposita di download del documento
                                boRes = Me.priDownloadObjectFromFileSharing(sFSUrl, ofs.FileName)

                            End If
                        Else
                            boRes = True
                        End If
                    End Using
                End If
            End If
        End If

        Return boRes

    End Function

    ''' <summary>
    ''' Writes the blob's bytes to sFileName, decompressing them when flCompresso is set. RTF and
    ''' TXT blobs return False because their content is in DS; a blob without bytes also returns
    ''' False.
    ''' </summary>
    Private Function priSaveObjectToFile(ByVal rowExternalDocument As cemfuDataSet.docFTEsternoRow, ByVal rowBlob As cemfuDataSet.fraBLOBRow, ByVal sFileName As String) As Boolean

        Dim boRes As Boolean = False
        If Not rowExternalDocument Is Nothing _
                AndAlso Not rowBlob Is Nothing _
                AndAlso Not String.IsNullOrEmpty(sFileName) Then
            Dim sTipo As String = If(rowBlob.IsTipoNull, String.Empty, rowBlob.Tipo)
            If sTipo = "RTF" Or sTipo = "TXT" Then
                boRes = False
            Else
                Dim boCompress As Boolean = Not rowExternalDocument.IsflCompressoNull AndAlso rowExternalDocument.flCompresso

                If Not rowBlob.IsOggettoNull Then
                    boRes = Me.Blob.SaveToFile(rowBlob.Oggetto, boCompress, sFileName)
                End If
            End If
        End If

        Return boRes

    End Function

    ''' <summary>
    ''' Large images get a 500 px preview and small ones 128 px: 640x480 gives 500, 300x200 gives
    ''' 128.
    ''' </summary>
    Private Function priGetObjectPreview(ByVal imaOriginal As Image) As Image

        If imaOriginal.Width >= 500 Or imaOriginal.Height >= 500 Then
            Return priGetObjectPreview(imaOriginal, 500, False)
        Else
            Return priGetObjectPreview(imaOriginal, 128, False)
        End If

    End Function

    Private Function priGetObjectPreview(ByVal imaOriginal As Image, ByVal iSize As Integer, ByVal boIsLink As Boolean) As Image

        ' Resized to a square of iSize on a white background. A link gets a 16 px marker in the
        ' bottom-left corner, at y = iSize - 16, for example 112 for 128.
        Dim ret As Image = Me.Blob.ResizeFixedSize(imaOriginal, iSize, iSize, Color.White)
        If Not ret Is Nothing Then
            If boIsLink Then
                Try
                    ' simbolo di collegamento sull'anteprima
                    Using g As Graphics = Graphics.FromImage(ret)
                        g.DrawImage(My.Resources.Resources.FTZZZLNKs16, New PointF(0, iSize - 16))
                    End Using
                Catch ex As Exception
                    BaseApp.Current.GlobalLogger.Append(ex)
                End Try

            End If
        End If
        Return ret

    End Function

    Private Function priGetObjectPreview(ByVal sFileName As String, ByVal sTipo As String, ByVal boIsLink As Boolean) As Image

        Dim ret As Image = Nothing
        Try
            Select Case sTipo
                ' Office and text types get their 256x256 type icon, looked up by a key built from
                ' the type and drawn on white.
                Case "DOC", "PPT", "RTF", "TXT", "XLS", "ZZZ"
                    Dim imaPrev As New Bitmap(256, 256, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
                    Dim imaEMPTY As Image = absIconManager.Current.GetSingleResourceImage(String.Format("FT{0}ZZZ", sTipo), enIconSize.Size256x256)
                    Using g As Graphics = Graphics.FromImage(imaPrev)
                        ' pulizia dello sfondo per evitare aloni
                        g.Clear(Color.White)
                        g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
                        g.DrawImage(imaEMPTY, 0, 0)
                    End Using
                    ret = priGetObjectPreview(imaPrev, 256, boIsLink)
                ' Other types get a preview from the file through Blob, kept at its own width.
                Case Else
                    Dim imgSource As Image = Me.Blob.GetObjectPreview(sFileName)
                    If Not imgSource Is Nothing Then
                        ret = priGetObjectPreview(imgSource, imgSource.Width, boIsLink)
                    End If
            End Select
        Catch ex As Exception
            ' Any exception simply means no preview.
            ret = Nothing
        End Try
        Return ret

    End Function


    ''' <summary>
    ''' Queues an asynchronous upload of sFileName for the selected blob. The blob, the resource and
    ''' the node are captured now, because the completion callback runs later and reads these
    ''' captured rows, not the selection at that time.
    ''' </summary>
    Private Function priUploadObjectToFileSharing(ByVal sTipo As String, ByVal sFileName As String) As Boolean

        Dim boRes As Boolean = True
        If Not Me.SelectedBlobDocument Is Nothing AndAlso Not Me.SelectedExternalDocument Is Nothing Then

            Dim rowBlob As cemfuDataSet.fraBLOBRow = Me.SelectedBlobDocument
            Dim rowExternalDoc As cemfuDataSet.docFTEsternoRow = Me.SelectedExternalDocument
            Dim nSelected As clNodoFT = If(Me.tvStruttura.SelectedNode Is Nothing, _
                                           Nothing, _
                                           DirectCast(Me.tvStruttura.SelectedNode, clNodoFT))

            ' The task is keyed by the blob GUID; credentials are requested through
            ' FSProfile_CredentialsRequired.
            boRes = Me.FSProfile.AppendUpload(rowBlob.GUID, sFileName, _
                                AddressOf FSProfile_CredentialsRequired, _
                                Sub(sender As Object, e As TaskCompletedEventArgs)
                                    ' Completion releases the node lock and the traffic counter
                                    ' that were taken when the task was queued.
                                    If Not nSelected Is Nothing Then
                                        nSelected.IsLocked = False
                                    End If
                                    clFileSharingConnectionManager.Traffic.CounterDown(Me)
                                    clFileSharingConnectionManager.Traffic.ShowUpload(e.GUID)
                                    If (e.ErrorException Is Nothing) Then
                                        Dim imaPrev As Image = Nothing
                                        ' On success the blob keeps only metadata: type,
                                        ' statistics including the FS rows, the CRC of the local
                                        ' file and a preview, but no bytes and no DS.
                                        rowExternalDoc.PercorsoRisorsa = sFileName
                                        rowBlob.Tipo = sTipo
                                        rowBlob.Note = priGetFileInfoXML(sFileName, e)
                                        rowBlob.SetDSNull()
                                        rowBlob.SetOggettoNull()
                                        rowBlob.CI = Me.Blob.CRC32.GetCRC32(sFileName, False).ToString("X")
                                        Select Case sTipo
                                            Case "PIC", "CAR"
                                                Using iObj As Image = Image.FromFile(sFileName)
                                                If Not iObj Is Nothing Then
                                                    imaPrev = priGetObjectPreview(iObj)
                                                End If
                                                End Using
                                            Case Else
                                                ' Non-picture types get a preview with the link
                                                ' overlay, since the content now lives on the
                                                ' server.
                                                imaPrev = priGetObjectPreview(sFileName, sTipo, True)
                                        End Select
                                        If imaPrev Is Nothing Then
                                            rowBlob.SetAnteprimaNull()
                                        Else
                                            rowBlob.Anteprima = Me.Blob.ConvertToByte(imaPrev, System.Drawing.Imaging.ImageFormat.Jpeg)
                                        End If

                                    Else
                                        ' On failure the blob row is deleted and the pending event
                                        ' is displayed.
                                        rowBlob.Delete()
                                        rowBlob = Nothing
                                        BaseApp.Current.EventMan.Display()
                                    End If

                                    ' In both cases the view is reloaded from the dataset.
                                    Me.SelectedDocument = Me.SelectedDocument

                                End Sub)

            ' While the upload runs, the node is locked and the form is counted in the
            ' file-sharing traffic.
            If boRes Then
                If Not nSelected Is Nothing Then
                    nSelected.IsLocked = True
                End If
                clFileSharingConnectionManager.Traffic.CounterUp(Me)
                clFileSharingConnectionManager.Traffic.ShowUpload(rowBlob.GUID)
            End If
        End If

        Return boRes

    End Function

    ''' <summary>
    ''' Queues an asynchronous download of sURL into sFileName, keyed by the selected blob GUID.
    ''' When it completes, the local file is opened, or the pending event is displayed on error.
    ''' </summary>
    Private Function priDownloadObjectFromFileSharing(ByVal sURL As String, ByVal sFileName As String) As Boolean

        Dim boRes As Boolean = Me.FSProfile.AppendDownload(Me.SelectedBlobDocument.GUID, sFileName, _
            sURL, _
            AddressOf FSProfile_CredentialsRequired, _
            Sub(sender As Object, e As TaskCompletedEventArgs)
                clFileSharingConnectionManager.Traffic.CounterDown(Me)
                clFileSharingConnectionManager.Traffic.ShowDownload(e.GUID)
                If e.ErrorException Is Nothing Then
                    BaseApp.OpenURL(e.LocalFile)
                Else
                    BaseApp.Current.EventMan.Display()
                End If
            End Sub)
        ' incremento contatore file sharing
        If boRes Then
            clFileSharingConnectionManager.Traffic.CounterUp(Me)
            clFileSharingConnectionManager.Traffic.ShowDownload(Me.SelectedBlobDocument.GUID)
        End If
        Return boRes
    End Function

    Private Function priGetFileInfoXML(ByVal sFileName As String) As String
        Return priGetFileInfoXML(sFileName, Nothing)
    End Function

    ''' <summary>
    ''' Loads the statistics of sFileName into the shared Blob.FileStats, replacing whatever was
    ''' loaded before. For an upload, rows with the file-sharing URL, GUID, relative URL and upload
    ''' time are added. The serialized text is returned; an empty name or an error gives an empty
    ''' string.
    ''' </summary>
    Private Function priGetFileInfoXML(ByVal sFileName As String, ByVal e As TaskCompletedEventArgs) As String
        Dim _ret As String = String.Empty
        Try
            If Not String.IsNullOrEmpty(sFileName) Then
                Me.Blob.FileStats.SetFileInfo(sFileName)
                If Not e Is Nothing Then
                    Me.Blob.FileStats.Stats.AddStatsRow("FS.URL", "File Sharing: URL", e.AbsoluteURL)
                    Me.Blob.FileStats.Stats.AddStatsRow("FS.GUID", "File Sharing: GUID", e.GUID.ToString)
                    Me.Blob.FileStats.Stats.AddStatsRow("FS.RelativeURL", "File Sharing: Relative URL", e.RelativeURL)
                    Me.Blob.FileStats.Stats.AddStatsRow("FS.UploadDate", "File Sharing: Upload Date", Now.ToString)
                End If
                _ret = Me.Blob.FileStats.WriteString
            End If
        Catch ex As Exception
            _ret = String.Empty
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return _ret

    End Function

    ''' <summary>
    ''' With a resource or blob already selected, event 12331 is raised and only a Yes answer allows
    ''' the new resource; in every other case the answer is True.
    ''' </summary>
    Private Function priCheckNewResourceConditions() As Boolean

        Dim boRes As Boolean = True
        If (Not Me.SelectedBlobDocument Is Nothing _
                Or Not Me.SelectedExternalDocument Is Nothing) _
                AndAlso BaseApp.Current.EventMan.Generate(12331) Then
            boRes = BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes
        End If

        Return boRes

    End Function

#End Region

#Region " Report "

    ''' <summary>
    ''' Builds the record-selection formula from the dataset rather than the tree. It keeps rows of
    ''' this machine that are not deleted and not HID, and then applies the filters named in the
    ''' report class.
    ''' </summary>
    Private Function priGenerateRecordSelectionFormula(ByVal sReportClassName As String) As String

        Dim sbRes As StringBuilder = Nothing
        Try
            Dim ds As cemfuDataSet = DirectCast(Me.ConsumerDataSource, cemfuDataSet)
            Dim boShortReport As Boolean = sReportClassName.Contains(".short")
            Dim boCustomReport As Boolean = sReportClassName.Contains(".custom")
            Dim boCapitoliReport As Boolean = sReportClassName.Contains(".cap")
            Dim boCustomFT As Boolean = sReportClassName.Contains(".sel")
            Dim gGUIDSel As Guid = Guid.Empty
            ' ".sel" keeps one document: the selected one, or, when none is selected, the
            ' SelectNode GUID from the parameters. Without either, no row matches.
            If boCustomFT Then
                Dim oObject As Object = Nothing
                If Me.Parameters.Parameters.TryGetValue(enDefaultParameters.SelectNode.ToString, oObject) _
                    AndAlso Not oObject Is Nothing AndAlso TypeOf oObject Is Guid Then
                    gGUIDSel = CType(oObject, Guid)
                End If
            End If

            ' ".short" drops FT1, FT2 and FT3 rows, ".custom" drops system rows, and ".cap" keeps
            ' only chapters. For example "docFTSxx.cap.sel" with document X selected yields X
            ' alone, and only if X is a chapter.
            Dim rowsFT As EnumerableRowCollection(Of cemfuDataSet.FascicoloTecnicoRow) = _
                From rowFT As cemfuDataSet.FascicoloTecnicoRow _
                In ds.FascicoloTecnico _
                Where rowFT.RowState <> DataRowState.Deleted AndAlso If(rowFT.IsGUIDP_MacchinaNull, _
                         False, _
                         rowFT.GUIDP_Macchina = Me.Parameters.ObjectGUID) _
                        AndAlso Not If(rowFT.IsStatoNull, String.Empty, rowFT.Stato) = "HID" _
                        AndAlso Not (boShortReport AndAlso ( _
                                                            If(rowFT.IsTipoNull, String.Empty, rowFT.Tipo) = "FT1" _
                                                            Or If(rowFT.IsTipoNull, String.Empty, rowFT.Tipo) = "FT2" _
                                                            Or If(rowFT.IsTipoNull, String.Empty, rowFT.Tipo) = "FT3" _
                                                           )) _
                        AndAlso Not (boCustomReport AndAlso rowFT.IsSistema) _
                        AndAlso Not (boCapitoliReport AndAlso Not rowFT.IsCapitolo) _
                        AndAlso Not (boCustomFT AndAlso ( _
                                            If(Me.SelectedDocument Is Nothing, _
                                               (gGUIDSel = Guid.Empty OrElse gGUIDSel <> rowFT.GUID), _
                                            Me.SelectedDocument.GUID <> rowFT.GUID))) _
                Select rowFT

            ' Rows are joined with OR into "{FascicoloTecnico.GUID} = '...'" terms; no match, or
            ' an exception, gives an empty string.
            If Not rowsFT Is Nothing AndAlso rowsFT.Count > 0 Then
                For Each rowFT As cemfuDataSet.FascicoloTecnicoRow In rowsFT
                    If sbRes Is Nothing Then
                        sbRes = New StringBuilder(1024)
                    Else
                        sbRes.Append(" OR ")
                    End If
                    sbRes.Append(" {FascicoloTecnico.GUID} = '")
                    sbRes.Append(rowFT.GUID.ToString)
                    sbRes.Append("' ")
                Next

            End If

        Catch ex As Exception
            sbRes = Nothing
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        If Not sbRes Is Nothing Then
            Return sbRes.ToString()
        End If
        Return String.Empty
    End Function

#End Region

#Region " Eventi del consumer "

    ''' <summary>
    ''' The listed child tables are loaded together with the main table.
    ''' </summary>
    Private Sub frmDocFT2_eSync(ByVal sender As Object, ByVal e As FactoryConsumerOperationEventArgs) Handles MyBase.eSync
        e.Command.ChildTables.Add("Macchina")
        e.Command.ChildTables.Add("docFTEsterno")
        e.Command.ChildTables.Add("fraBLOB")
        e.Command.ChildTables.Add("ReportHeaderViewer")
    End Sub

    Private Sub frmDocFT2_eAfterSync(ByVal sender As Object, ByVal e As FactoryConsumerCancelEventArgs) Handles MyBase.eAfterSync

        Try

            ' The first FT1, FT2 or FT3 row becomes SelectedFT, and its type in upper case picks
            ' the report class prefix, FT2 by default; for example Tipo "ft3" gives
            ' "FascicoloTecnico.FT3*".
            Dim rowsFT As cemfuDataSet.FascicoloTecnicoRow() = _
                        DirectCast( _
                            DirectCast(Me.ConsumerDataSource, cemfuDataSet).FascicoloTecnico.Select(" Tipo = 'FT1' OR Tipo = 'FT2' OR Tipo = 'FT3' "), _
                            cemfuDataSet.FascicoloTecnicoRow())
            Dim sTipoFascicolo As String = "FT2"
            If Not rowsFT Is Nothing AndAlso rowsFT.Length > 0 Then
                Me.SelectedFT = rowsFT(0)
                sTipoFascicolo = If(Me.SelectedFT.IsTipoNull, sTipoFascicolo, Me.SelectedFT.Tipo.ToUpperInvariant)
            End If
            ' Report language is the current localisation in lower case, or "it" when none is set.
            MyBase.ReportManager = New clReportMan(String.Format("{0}.{1}*", Me.DataMemberTable, sTipoFascicolo), _
                                                   If(String.IsNullOrEmpty(BaseApp.Localisation), _
                                                      "it", _
                                                      BaseApp.Localisation.ToLowerInvariant))

            '## il report manager delle risorse e' composto con il tipo di report di anteprima
            Me.ReportManagerResources = New clReportMan("@PREVIEW@")
            ' The preparing handler builds the selection formula before each print, and both
            ' managers get their authorization ids here.
            AddHandler ReportManager.ePreparingDataForReport, AddressOf Me.ReportManager_ePreparingDataForReport
            ReportManager.InitAutorizzazioni(12434, 12435, Me.AutorizzazioneUtente)
            ReportManagerResources.InitAutorizzazioni(13934, 13935, Me.AutorizzazioneUtente)

        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    <Obsolete("Use OpenDOC defined in WinManager")> _
    Private Sub frmDocFT2_eAfterSync_Legacy(ByVal sender As Object, ByVal e As FactoryConsumerCancelEventArgs)

        priGetDS()

    End Sub

    ''' <summary>
    ''' The tree is written back into the rows before the base class saves them, so renumbering and
    ''' new nodes are part of the same update.
    ''' </summary>
    Private Sub frmDocFT2_eBeforeUpdate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.eBeforeUpdate

        priSetDS()

    End Sub

    ''' <summary>
    ''' The same child tables are saved along with the main table.
    ''' </summary>
    Private Sub frmDocFT2_eUpdate(ByVal sender As Object, ByVal e As FactoryConsumerOperationEventArgs) Handles MyBase.eUpdate

        e.Command.ChildTables.Add("Macchina")
        e.Command.ChildTables.Add("docFTEsterno")
        e.Command.ChildTables.Add("fraBLOB")

    End Sub

    ''' <summary>
    ''' Windows showing this machine are reloaded after a successful save.
    ''' </summary>
    Private Sub frmDocFT2_eAfterUpdate(ByVal sender As Object, ByVal e As FactoryConsumerCancelEventArgs) Handles MyBase.eAfterUpdate

        Global.Jallavik.Framework.UI.FormManager.FormManager.Current.OnReload("Macchina", Parameters.ObjectGUID)

    End Sub


    ''' <summary>
    ''' The tree is built before the parameters are applied, so the requested node can be found and
    ''' selected.
    ''' </summary>
    Private Sub frmDocFT2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        priGetDS()
        ActivateWithParameters(Me.Parameters)

    End Sub

    Private Sub frmDocFT2_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Not Me.ReportManager Is Nothing Then
            RemoveHandler Me.ReportManager.ePreparingDataForReport, AddressOf Me.ReportManager_ePreparingDataForReport
        End If
    End Sub

    ''' <summary>
    ''' Prepara la formula di selezione e i parametri del report da stampare.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ReportManager_ePreparingDataForReport(ByVal sender As Object, ByVal e As Jallavik.Framework.UI.Reports.Events.PrepareDataForReportCancelEventArgs)
        ' Report classes that do not start with "docFTx01" need a non-empty selection formula; an
        ' empty one raises event 12431 and cancels printing.
        Dim sRecordSelectionFormula As String = String.Empty
        If Not e.ReportClassName.StartsWith("docFTx01") Then
            sRecordSelectionFormula = priGenerateRecordSelectionFormula(e.ReportClassName)
            If String.IsNullOrEmpty(sRecordSelectionFormula) AndAlso BaseApp.Current.EventMan.Generate(12431, e.ReportTitle) Then
                e.Cancel = True
                BaseApp.Current.EventMan.Display(Me.ReportManager.Parameters.ButtonToPress)
            End If
            ' When IsDel is set, event 205 asks before printing. Cancel aborts; any other answer
            ' saves first, and a failed save displays its event and cancels.
            If Me.IsDel And Not e.Cancel Then
                If BaseApp.Current.EventMan.Generate(205, e.ReportTitle, Me.CI) Then
                    If BaseApp.Current.EventMan.Display(Me.ReportManager.Parameters.ButtonToPress) = enMsgBoxResult.Cancel Then
                        e.Cancel = True
                    Else
                        Dim boError As Boolean = False
                        Using New clWaitCursor
                            boError = Not Me.UpdateItem()
                        End Using
                        If boError Then
                            BaseApp.Current.EventMan.Display()
                            e.Cancel = True
                        End If
                    End If
                End If
            End If
        ElseIf e.ReportClassName = "docFTSxx.cap.sel" Then
            sRecordSelectionFormula = priGenerateRecordSelectionFormula(e.ReportClassName)
            If String.IsNullOrEmpty(sRecordSelectionFormula) AndAlso BaseApp.Current.EventMan.Generate(12431, e.ReportTitle) Then
                e.Cancel = True
                BaseApp.Current.EventMan.Display(Me.ReportManager.Parameters.ButtonToPress)
            End If
        End If

        ' The local formula table and the "{@ReportLocale}" placeholder are passed as report
        ' parameters when the table exists. Classes starting with "docFTx01" get an empty formula.
        If Not e.Cancel Then
            Dim dsAmbiente As DataSet = DirectCast(BaseApp.Current, App.CEMApp).LocalReportDataSource
            Dim dtFormula As DataTable
            dtFormula = If(dsAmbiente.Tables.Contains("LocalReportFormula") _
                                    , dsAmbiente.Tables("LocalReportFormula") _
                                    , Nothing)
            If Not dtFormula Is Nothing Then
                Me.ReportManager.ReportParameter(enDefaultReportParameters.EDRP_FORMULA.ToString) = dtFormula
                Me.ReportManager.ReportParameter(enDefaultReportParameters.EDRP_LOCALE.ToString) = "{@ReportLocale}"

            End If
            Me.ReportManager.RecordSelectionFormula = sRecordSelectionFormula
        End If
    End Sub

#End Region

#Region " Eventi dei controlli editor "

    ''' <summary>
    ''' The sending box's Tag names the column, so each keystroke writes the trimmed text into the
    ''' row and refreshes the node.
    ''' </summary>
    Private Sub txt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not Me.SelectedDocument Is Nothing Then
            If TypeOf sender Is ToolStripTextBox Then
                Dim t As ToolStripTextBox = DirectCast(sender, ToolStripTextBox)
                If priEditDocument(Me.SelectedDocument, CStr(t.Tag), t.Text) Then
                    priRefreshSelectedNode()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves editor changes back only in edit mode and only when the RTF differs. With a blob the
    ''' text goes to DS; otherwise it goes to the resource's PercorsoRisorsa.
    ''' </summary>
    Private Sub rtfEditorNote_RTFTextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.EnableControls Then
            If Not Me.SelectedBlobDocument Is Nothing Then
                Dim sNote As String = If(Me.SelectedBlobDocument.IsDSNull, String.Empty, Me.SelectedBlobDocument.DS)
                ' When the editor's plain text is empty, the RTF is kept only if it contains a
                ' picture; otherwise DS is set to null.
                If String.IsNullOrEmpty(Me.rtfEditorNote.Text) Then
                    If Me.rtfEditorNote.Rtf.Contains("\pict") Then
                        If sNote <> Me.rtfEditorNote.Rtf Then
                            Me.SelectedBlobDocument.DS = Me.rtfEditorNote.Rtf
                        End If
                    ElseIf Not String.IsNullOrEmpty(sNote) Then
                        Me.SelectedBlobDocument.SetDSNull()
                    End If
                Else
                    If sNote <> Me.rtfEditorNote.Rtf Then
                        Me.SelectedBlobDocument.DS = Me.rtfEditorNote.Rtf
                    End If
                End If
            ElseIf Not Me.SelectedExternalDocument Is Nothing Then
                Dim sNote As String = If(Me.SelectedExternalDocument.IsPercorsoRisorsaNull, String.Empty, Me.SelectedExternalDocument.PercorsoRisorsa)
                If sNote <> Me.rtfEditorNote.Rtf Then
                    Me.SelectedExternalDocument.PercorsoRisorsa = Me.rtfEditorNote.Rtf
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The image description goes to the blob's DS; an empty description sets it to null.
    ''' </summary>
    Private Sub uEditorOggettoDS_UserChangedText(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not Me.SelectedBlobDocument Is Nothing Then
            Dim sNote As String = Me.uEditorOggetto.Testo
            If Not String.IsNullOrEmpty(sNote) Then
                Me.SelectedBlobDocument.DS = sNote
            Else
                Me.SelectedBlobDocument.SetDSNull()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks for credentials during a file-sharing task. The password always starts empty, the user
    ''' name is written back only when it may be changed, and cancelling the dialog cancels the
    ''' request.
    ''' </summary>
    Private Sub FSProfile_CredentialsRequired(ByVal sender As Object, ByVal e As CredentialsRequiredEventArgs)
        Using frmCred As frmGenericCredentials = New frmGenericCredentials()
        frmCred.UserName = e.UserName
        frmCred.UserNameReadOnly = e.UserNameReadOnly
        frmCred.Password = String.Empty
        If frmCred.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            If Not e.UserNameReadOnly Then
                e.UserName = frmCred.UserName
            End If
            e.Password = frmCred.Password
            e.Cancel = False
        Else
            e.Cancel = True
        End If
        End Using

    End Sub

#End Region

#End Region

End Class
