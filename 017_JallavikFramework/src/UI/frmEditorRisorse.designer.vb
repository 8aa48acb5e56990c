Namespace Jallavik.Framework.UI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditorRisorse
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditorRisorse))
        Me.bsLocale = New System.Windows.Forms.BindingSource(Me.components)
        Me.buNewTable = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuNewTableEmpty = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewTableStructure = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewTableAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.sep006 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuNewTableStructureFromExternal = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewTableAllFromExternal = New System.Windows.Forms.ToolStripMenuItem()
        Me.labTabella = New System.Windows.Forms.ToolStripLabel()
        Me.comTabella = New System.Windows.Forms.ToolStripComboBox()
        Me.panMain = New System.Windows.Forms.SplitContainer()
        Me.panGRD = New System.Windows.Forms.SplitContainer()
        Me.grd = New System.Windows.Forms.DataGridView()
        Me.txtEditor = New System.Windows.Forms.TextBox()
        Me.barEditor = New System.Windows.Forms.ToolStrip()
        Me.buEditor = New System.Windows.Forms.ToolStripButton()
        Me.comElemento = New System.Windows.Forms.ComboBox()
        Me.pro = New Jallavik.Framework.UI.PropertyGridEx.PropertyGridEx()
        Me.diaSave = New System.Windows.Forms.SaveFileDialog()
        Me.barMain = New System.Windows.Forms.ToolStrip()
        Me.buClose = New System.Windows.Forms.ToolStripButton()
        Me.sep011 = New System.Windows.Forms.ToolStripSeparator()
        Me.buOpen = New System.Windows.Forms.ToolStripButton()
        Me.buSave = New System.Windows.Forms.ToolStripButton()
        Me.sep012 = New System.Windows.Forms.ToolStripSeparator()
        Me.buFirstRec = New System.Windows.Forms.ToolStripButton()
        Me.buPrevRec = New System.Windows.Forms.ToolStripButton()
        Me.buNextRec = New System.Windows.Forms.ToolStripButton()
        Me.buLastRec = New System.Windows.Forms.ToolStripButton()
        Me.sep013 = New System.Windows.Forms.ToolStripSeparator()
        Me.sep014 = New System.Windows.Forms.ToolStripSeparator()
        Me.buAddRecord = New System.Windows.Forms.ToolStripButton()
        Me.buDelRecord = New System.Windows.Forms.ToolStripButton()
        Me.buClone = New System.Windows.Forms.ToolStripSplitButton()
        Me.mnuCloneCurrentRecord = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCloneCurrentRecordToExternal = New System.Windows.Forms.ToolStripMenuItem()
        Me.sep007 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCloneAllRecords = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCloneAllRecordsToExternal = New System.Windows.Forms.ToolStripMenuItem()
        Me.sep015 = New System.Windows.Forms.ToolStripSeparator()
        Me.buTools = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuToolsEndEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsSetNull = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsShowStats = New System.Windows.Forms.ToolStripMenuItem()
        Me.barMenu = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditAddRecord = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditDelRecord = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewFirstRecord = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewPrevRecord = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewNextRecord = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewLastRecord = New System.Windows.Forms.ToolStripMenuItem()
        Me.diaOpen = New System.Windows.Forms.OpenFileDialog()
        Me.barStatus = New System.Windows.Forms.StatusStrip()
        Me.labInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.labBarJunk03 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.labRowState = New System.Windows.Forms.ToolStripStatusLabel()
        Me.labBarJunk01 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.labCurrentRecord = New System.Windows.Forms.ToolStripStatusLabel()
        Me.labBarJunk02 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.labTotalRecords = New System.Windows.Forms.ToolStripStatusLabel()
        CType(Me.bsLocale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.Panel1.SuspendLayout()
        Me.panMain.Panel2.SuspendLayout()
        Me.panMain.SuspendLayout()
        CType(Me.panGRD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panGRD.Panel1.SuspendLayout()
        Me.panGRD.Panel2.SuspendLayout()
        Me.panGRD.SuspendLayout()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.barEditor.SuspendLayout()
        Me.barMain.SuspendLayout()
        Me.barMenu.SuspendLayout()
        Me.barStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'bsLocale
        '
        '
        'buNewTable
        '
        Me.buNewTable.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNewTableEmpty, Me.mnuNewTableStructure, Me.mnuNewTableAll, Me.sep006, Me.mnuNewTableStructureFromExternal, Me.mnuNewTableAllFromExternal})
        Me.buNewTable.Image = CType(resources.GetObject("buNewTable.Image"), System.Drawing.Image)
        Me.buNewTable.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buNewTable.Name = "buNewTable"
        Me.buNewTable.Size = New System.Drawing.Size(55, 43)
        Me.buNewTable.Text = "Nuova"
        Me.buNewTable.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.buNewTable.ToolTipText = "Crea una nuova tabella nel dataset"
        '
        'mnuNewTableEmpty
        '
        Me.mnuNewTableEmpty.Name = "mnuNewTableEmpty"
        Me.mnuNewTableEmpty.Size = New System.Drawing.Size(340, 22)
        Me.mnuNewTableEmpty.Text = "Vuota"
        '
        'mnuNewTableStructure
        '
        Me.mnuNewTableStructure.Name = "mnuNewTableStructure"
        Me.mnuNewTableStructure.Size = New System.Drawing.Size(340, 22)
        Me.mnuNewTableStructure.Text = "Con la struttura della tabella selezionata"
        '
        'mnuNewTableAll
        '
        Me.mnuNewTableAll.Name = "mnuNewTableAll"
        Me.mnuNewTableAll.Size = New System.Drawing.Size(340, 22)
        Me.mnuNewTableAll.Text = "Con dati e struttura della tabella selezionata"
        '
        'sep006
        '
        Me.sep006.Name = "sep006"
        Me.sep006.Size = New System.Drawing.Size(337, 6)
        '
        'mnuNewTableStructureFromExternal
        '
        Me.mnuNewTableStructureFromExternal.Name = "mnuNewTableStructureFromExternal"
        Me.mnuNewTableStructureFromExternal.Size = New System.Drawing.Size(340, 22)
        Me.mnuNewTableStructureFromExternal.Text = "Con la struttura della tabella di un'altra finestra"
        '
        'mnuNewTableAllFromExternal
        '
        Me.mnuNewTableAllFromExternal.Name = "mnuNewTableAllFromExternal"
        Me.mnuNewTableAllFromExternal.Size = New System.Drawing.Size(340, 22)
        Me.mnuNewTableAllFromExternal.Text = "Con dati e struttura della tabella di un'altra finestra"
        '
        'labTabella
        '
        Me.labTabella.Name = "labTabella"
        Me.labTabella.Size = New System.Drawing.Size(47, 43)
        Me.labTabella.Text = "Tabella:"
        '
        'comTabella
        '
        Me.comTabella.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comTabella.DropDownWidth = 400
        Me.comTabella.MaxDropDownItems = 30
        Me.comTabella.Name = "comTabella"
        Me.comTabella.Size = New System.Drawing.Size(200, 46)
        '
        'panMain
        '
        Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMain.Location = New System.Drawing.Point(0, 70)
        Me.panMain.Name = "panMain"
        '
        'panMain.Panel1
        '
        Me.panMain.Panel1.Controls.Add(Me.panGRD)
        Me.panMain.Panel1MinSize = 600
        '
        'panMain.Panel2
        '
        Me.panMain.Panel2.Controls.Add(Me.pro)
        Me.panMain.Panel2.Controls.Add(Me.comElemento)
        Me.panMain.Size = New System.Drawing.Size(844, 472)
        Me.panMain.SplitterDistance = 639
        Me.panMain.TabIndex = 1
        '
        'panGRD
        '
        Me.panGRD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panGRD.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.panGRD.Location = New System.Drawing.Point(0, 0)
        Me.panGRD.Name = "panGRD"
        Me.panGRD.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'panGRD.Panel1
        '
        Me.panGRD.Panel1.Controls.Add(Me.grd)
        '
        'panGRD.Panel2
        '
        Me.panGRD.Panel2.Controls.Add(Me.txtEditor)
        Me.panGRD.Panel2.Controls.Add(Me.barEditor)
        Me.panGRD.Size = New System.Drawing.Size(639, 472)
        Me.panGRD.SplitterDistance = 331
        Me.panGRD.TabIndex = 1
        '
        'grd
        '
        Me.grd.AllowUserToOrderColumns = True
        Me.grd.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.grd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grd.Location = New System.Drawing.Point(0, 0)
        Me.grd.MultiSelect = False
        Me.grd.Name = "grd"
        Me.grd.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.grd.Size = New System.Drawing.Size(639, 331)
        Me.grd.TabIndex = 0
        '
        'txtEditor
        '
        Me.txtEditor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtEditor.Location = New System.Drawing.Point(0, 25)
        Me.txtEditor.Multiline = True
        Me.txtEditor.Name = "txtEditor"
        Me.txtEditor.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtEditor.Size = New System.Drawing.Size(639, 112)
        Me.txtEditor.TabIndex = 0
        '
        'barEditor
        '
        Me.barEditor.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buEditor})
        Me.barEditor.Location = New System.Drawing.Point(0, 0)
        Me.barEditor.Name = "barEditor"
        Me.barEditor.Size = New System.Drawing.Size(639, 25)
        Me.barEditor.TabIndex = 2
        Me.barEditor.Text = "ToolStrip1"
        '
        'buEditor
        '
        Me.buEditor.Image = My.Resources.Resources.Files16
        Me.buEditor.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buEditor.Name = "buEditor"
        Me.buEditor.Size = New System.Drawing.Size(80, 22)
        Me.buEditor.Text = "Editor RTF"
        '
        'comElemento
        '
        Me.comElemento.Dock = System.Windows.Forms.DockStyle.Top
        Me.comElemento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comElemento.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.comElemento.FormattingEnabled = True
        Me.comElemento.Items.AddRange(New Object() {"DataTable selezionato", "DataColumn selezionato", "Dataset corrente", "Cella selezionata", "Datarow selezionato", "CurrentValue selezionato"})
        Me.comElemento.Location = New System.Drawing.Point(0, 0)
        Me.comElemento.Name = "comElemento"
        Me.comElemento.Size = New System.Drawing.Size(201, 21)
        Me.comElemento.TabIndex = 1
        '
        'pro
        '
        Me.pro.DocCommentDescription.AccessibleName = ""
        Me.pro.DocCommentDescription.Location = New System.Drawing.Point(3, 19)
        Me.pro.DocCommentDescription.Name = ""
        Me.pro.DocCommentDescription.Size = New System.Drawing.Size(195, 36)
        Me.pro.DocCommentDescription.TabIndex = 1
        Me.pro.DocCommentImage = Nothing
        '
        '
        '
        Me.pro.DocCommentTitle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.pro.DocCommentTitle.Location = New System.Drawing.Point(3, 3)
        Me.pro.DocCommentTitle.Name = ""
        Me.pro.DocCommentTitle.Size = New System.Drawing.Size(195, 16)
        Me.pro.DocCommentTitle.TabIndex = 0
        Me.pro.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pro.Location = New System.Drawing.Point(0, 21)
        Me.pro.Name = "pro"
        Me.pro.SelectedObject = resources.GetObject("pro.SelectedObject")
        Me.pro.ShowCustomProperties = True
        Me.pro.Size = New System.Drawing.Size(201, 451)
        Me.pro.TabIndex = 0
        Me.pro.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.pro.ToolStrip.Name = ""
        Me.pro.ToolStrip.Size = New System.Drawing.Size(201, 25)
        Me.pro.ToolStrip.TabIndex = 1
        '
        'diaSave
        '
        Me.diaSave.Title = "Salva in formato XML"
        '
        'barMain
        '
        Me.barMain.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.barMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buClose, Me.sep011, Me.buOpen, Me.buSave, Me.sep012, Me.buFirstRec, Me.buPrevRec, Me.buNextRec, Me.buLastRec, Me.sep013, Me.labTabella, Me.comTabella, Me.buNewTable, Me.sep014, Me.buAddRecord, Me.buDelRecord, Me.buClone, Me.sep015, Me.buTools})
        Me.barMain.Location = New System.Drawing.Point(0, 24)
        Me.barMain.Name = "barMain"
        Me.barMain.Size = New System.Drawing.Size(844, 46)
        Me.barMain.TabIndex = 2
        Me.barMain.Text = "Barra principale"
        '
        'buClose
        '
        Me.buClose.Image = CType(resources.GetObject("buClose.Image"), System.Drawing.Image)
        Me.buClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buClose.Name = "buClose"
        Me.buClose.Size = New System.Drawing.Size(46, 43)
        Me.buClose.Text = "Chiudi"
        Me.buClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'sep011
        '
        Me.sep011.Name = "sep011"
        Me.sep011.Size = New System.Drawing.Size(6, 46)
        '
        'buOpen
        '
        Me.buOpen.Image = CType(resources.GetObject("buOpen.Image"), System.Drawing.Image)
        Me.buOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buOpen.Name = "buOpen"
        Me.buOpen.Size = New System.Drawing.Size(33, 43)
        Me.buOpen.Text = "Apri"
        Me.buOpen.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.buOpen.ToolTipText = "Apre un nuovo file XML"
        '
        'buSave
        '
        Me.buSave.Image = CType(resources.GetObject("buSave.Image"), System.Drawing.Image)
        Me.buSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buSave.Name = "buSave"
        Me.buSave.Size = New System.Drawing.Size(38, 43)
        Me.buSave.Text = "Salva"
        Me.buSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.buSave.ToolTipText = "Salva eventuali modifiche al file"
        '
        'sep012
        '
        Me.sep012.Name = "sep012"
        Me.sep012.Size = New System.Drawing.Size(6, 46)
        '
        'buFirstRec
        '
        Me.buFirstRec.Image = CType(resources.GetObject("buFirstRec.Image"), System.Drawing.Image)
        Me.buFirstRec.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buFirstRec.Name = "buFirstRec"
        Me.buFirstRec.Size = New System.Drawing.Size(39, 43)
        Me.buFirstRec.Text = "Inizio"
        Me.buFirstRec.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.buFirstRec.ToolTipText = "Mostra il primo record"
        '
        'buPrevRec
        '
        Me.buPrevRec.Image = CType(resources.GetObject("buPrevRec.Image"), System.Drawing.Image)
        Me.buPrevRec.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buPrevRec.Name = "buPrevRec"
        Me.buPrevRec.Size = New System.Drawing.Size(37, 43)
        Me.buPrevRec.Text = "Prec."
        Me.buPrevRec.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.buPrevRec.ToolTipText = "Mostra il record precedente"
        '
        'buNextRec
        '
        Me.buNextRec.Image = CType(resources.GetObject("buNextRec.Image"), System.Drawing.Image)
        Me.buNextRec.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buNextRec.Name = "buNextRec"
        Me.buNextRec.Size = New System.Drawing.Size(39, 43)
        Me.buNextRec.Text = "Succ."
        Me.buNextRec.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.buNextRec.ToolTipText = "Mostra il record successivo"
        '
        'buLastRec
        '
        Me.buLastRec.Image = CType(resources.GetObject("buLastRec.Image"), System.Drawing.Image)
        Me.buLastRec.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buLastRec.Name = "buLastRec"
        Me.buLastRec.Size = New System.Drawing.Size(33, 43)
        Me.buLastRec.Text = "Fine"
        Me.buLastRec.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.buLastRec.ToolTipText = "Mostra l'ultimo record"
        '
        'sep013
        '
        Me.sep013.Name = "sep013"
        Me.sep013.Size = New System.Drawing.Size(6, 46)
        '
        'sep014
        '
        Me.sep014.Name = "sep014"
        Me.sep014.Size = New System.Drawing.Size(6, 46)
        '
        'buAddRecord
        '
        Me.buAddRecord.Image = CType(resources.GetObject("buAddRecord.Image"), System.Drawing.Image)
        Me.buAddRecord.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buAddRecord.Name = "buAddRecord"
        Me.buAddRecord.Size = New System.Drawing.Size(60, 43)
        Me.buAddRecord.Text = "Aggiungi"
        Me.buAddRecord.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.buAddRecord.ToolTipText = "Aggiunge un nuovo record in fondo alla tabella"
        '
        'buDelRecord
        '
        Me.buDelRecord.Image = CType(resources.GetObject("buDelRecord.Image"), System.Drawing.Image)
        Me.buDelRecord.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buDelRecord.Name = "buDelRecord"
        Me.buDelRecord.Size = New System.Drawing.Size(50, 43)
        Me.buDelRecord.Text = "Elimina"
        Me.buDelRecord.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.buDelRecord.ToolTipText = "Elimina il record attualmente selezionato"
        '
        'buClone
        '
        Me.buClone.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCloneCurrentRecord, Me.mnuCloneCurrentRecordToExternal, Me.sep007, Me.mnuCloneAllRecords, Me.mnuCloneAllRecordsToExternal})
        Me.buClone.Image = CType(resources.GetObject("buClone.Image"), System.Drawing.Image)
        Me.buClone.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buClone.Name = "buClone"
        Me.buClone.Size = New System.Drawing.Size(54, 43)
        Me.buClone.Text = "Clona"
        Me.buClone.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.buClone.ToolTipText = "Esegue una copia del record corrente"
        '
        'mnuCloneCurrentRecord
        '
        Me.mnuCloneCurrentRecord.Name = "mnuCloneCurrentRecord"
        Me.mnuCloneCurrentRecord.Size = New System.Drawing.Size(377, 22)
        Me.mnuCloneCurrentRecord.Text = "Clona il record selezionato nella tabella corrente"
        '
        'mnuCloneCurrentRecordToExternal
        '
        Me.mnuCloneCurrentRecordToExternal.Name = "mnuCloneCurrentRecordToExternal"
        Me.mnuCloneCurrentRecordToExternal.Size = New System.Drawing.Size(377, 22)
        Me.mnuCloneCurrentRecordToExternal.Text = "Clona il record selezionato nella tabella di un'altra finestra"
        '
        'sep007
        '
        Me.sep007.Name = "sep007"
        Me.sep007.Size = New System.Drawing.Size(374, 6)
        '
        'mnuCloneAllRecords
        '
        Me.mnuCloneAllRecords.Name = "mnuCloneAllRecords"
        Me.mnuCloneAllRecords.Size = New System.Drawing.Size(377, 22)
        Me.mnuCloneAllRecords.Text = "Clona tutti i record nella tabella corrente"
        '
        'mnuCloneAllRecordsToExternal
        '
        Me.mnuCloneAllRecordsToExternal.Name = "mnuCloneAllRecordsToExternal"
        Me.mnuCloneAllRecordsToExternal.Size = New System.Drawing.Size(377, 22)
        Me.mnuCloneAllRecordsToExternal.Text = "Clona tutti i record nella tabella di un'altra finestra"
        '
        'sep015
        '
        Me.sep015.Name = "sep015"
        Me.sep015.Size = New System.Drawing.Size(6, 46)
        '
        'buTools
        '
        Me.buTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolsEndEdit, Me.mnuToolsSetNull, Me.mnuToolsShowStats})
        Me.buTools.Image = CType(resources.GetObject("buTools.Image"), System.Drawing.Image)
        Me.buTools.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buTools.Name = "buTools"
        Me.buTools.Size = New System.Drawing.Size(72, 43)
        Me.buTools.Text = "Strumenti"
        Me.buTools.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'mnuToolsEndEdit
        '
        Me.mnuToolsEndEdit.Name = "mnuToolsEndEdit"
        Me.mnuToolsEndEdit.Size = New System.Drawing.Size(337, 22)
        Me.mnuToolsEndEdit.Text = "Richiama il metodo EndEdit"
        '
        'mnuToolsSetNull
        '
        Me.mnuToolsSetNull.Name = "mnuToolsSetNull"
        Me.mnuToolsSetNull.Size = New System.Drawing.Size(337, 22)
        Me.mnuToolsSetNull.Text = "Poni a NULL tutti i valori della colonna selezionata"
        '
        'mnuToolsShowStats
        '
        Me.mnuToolsShowStats.Name = "mnuToolsShowStats"
        Me.mnuToolsShowStats.Size = New System.Drawing.Size(337, 22)
        Me.mnuToolsShowStats.Text = "Mostra statistiche..."
        '
        'barMenu
        '
        Me.barMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuEdit, Me.mnuView})
        Me.barMenu.Location = New System.Drawing.Point(0, 0)
        Me.barMenu.Name = "barMenu"
        Me.barMenu.Size = New System.Drawing.Size(844, 24)
        Me.barMenu.TabIndex = 3
        Me.barMenu.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileOpen, Me.mnuFileSave, Me.ToolStripSeparator2, Me.mnuFileClose})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        '
        'mnuFileOpen
        '
        Me.mnuFileOpen.Image = CType(resources.GetObject("mnuFileOpen.Image"), System.Drawing.Image)
        Me.mnuFileOpen.Name = "mnuFileOpen"
        Me.mnuFileOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.mnuFileOpen.Size = New System.Drawing.Size(157, 22)
        Me.mnuFileOpen.Text = "&Apri..."
        '
        'mnuFileSave
        '
        Me.mnuFileSave.Image = CType(resources.GetObject("mnuFileSave.Image"), System.Drawing.Image)
        Me.mnuFileSave.Name = "mnuFileSave"
        Me.mnuFileSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuFileSave.Size = New System.Drawing.Size(157, 22)
        Me.mnuFileSave.Text = "&Salva"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(154, 6)
        '
        'mnuFileClose
        '
        Me.mnuFileClose.Name = "mnuFileClose"
        Me.mnuFileClose.Size = New System.Drawing.Size(157, 22)
        Me.mnuFileClose.Text = "&Chiudi"
        '
        'mnuEdit
        '
        Me.mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditAddRecord, Me.mnuEditDelRecord})
        Me.mnuEdit.Name = "mnuEdit"
        Me.mnuEdit.Size = New System.Drawing.Size(66, 20)
        Me.mnuEdit.Text = "&Modifica"
        '
        'mnuEditAddRecord
        '
        Me.mnuEditAddRecord.Image = CType(resources.GetObject("mnuEditAddRecord.Image"), System.Drawing.Image)
        Me.mnuEditAddRecord.Name = "mnuEditAddRecord"
        Me.mnuEditAddRecord.Size = New System.Drawing.Size(212, 22)
        Me.mnuEditAddRecord.Text = "Aggiungi record"
        '
        'mnuEditDelRecord
        '
        Me.mnuEditDelRecord.Image = CType(resources.GetObject("mnuEditDelRecord.Image"), System.Drawing.Image)
        Me.mnuEditDelRecord.Name = "mnuEditDelRecord"
        Me.mnuEditDelRecord.Size = New System.Drawing.Size(212, 22)
        Me.mnuEditDelRecord.Text = "Elimina record selezionato"
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewFirstRecord, Me.mnuViewPrevRecord, Me.mnuViewNextRecord, Me.mnuViewLastRecord})
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(69, 20)
        Me.mnuView.Text = "&Visualizza"
        '
        'mnuViewFirstRecord
        '
        Me.mnuViewFirstRecord.Image = CType(resources.GetObject("mnuViewFirstRecord.Image"), System.Drawing.Image)
        Me.mnuViewFirstRecord.Name = "mnuViewFirstRecord"
        Me.mnuViewFirstRecord.Size = New System.Drawing.Size(173, 22)
        Me.mnuViewFirstRecord.Text = "&Primo record"
        '
        'mnuViewPrevRecord
        '
        Me.mnuViewPrevRecord.Image = CType(resources.GetObject("mnuViewPrevRecord.Image"), System.Drawing.Image)
        Me.mnuViewPrevRecord.Name = "mnuViewPrevRecord"
        Me.mnuViewPrevRecord.Size = New System.Drawing.Size(173, 22)
        Me.mnuViewPrevRecord.Text = "Record pr&ecedente"
        '
        'mnuViewNextRecord
        '
        Me.mnuViewNextRecord.Image = CType(resources.GetObject("mnuViewNextRecord.Image"), System.Drawing.Image)
        Me.mnuViewNextRecord.Name = "mnuViewNextRecord"
        Me.mnuViewNextRecord.Size = New System.Drawing.Size(173, 22)
        Me.mnuViewNextRecord.Text = "Record &successivo"
        '
        'mnuViewLastRecord
        '
        Me.mnuViewLastRecord.Image = CType(resources.GetObject("mnuViewLastRecord.Image"), System.Drawing.Image)
        Me.mnuViewLastRecord.Name = "mnuViewLastRecord"
        Me.mnuViewLastRecord.Size = New System.Drawing.Size(173, 22)
        Me.mnuViewLastRecord.Text = "&Ultimo record"
        '
        'diaOpen
        '
        Me.diaOpen.Title = "Apri file XML"
        '
        'barStatus
        '
        Me.barStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.labInfo, Me.labBarJunk03, Me.labRowState, Me.labBarJunk01, Me.labCurrentRecord, Me.labBarJunk02, Me.labTotalRecords})
        Me.barStatus.Location = New System.Drawing.Point(0, 542)
        Me.barStatus.Name = "barStatus"
        Me.barStatus.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.barStatus.Size = New System.Drawing.Size(844, 24)
        Me.barStatus.TabIndex = 4
        Me.barStatus.Text = "StatusStrip1"
        '
        'labInfo
        '
        Me.labInfo.Name = "labInfo"
        Me.labInfo.Size = New System.Drawing.Size(619, 19)
        Me.labInfo.Spring = True
        Me.labInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labBarJunk03
        '
        Me.labBarJunk03.Name = "labBarJunk03"
        Me.labBarJunk03.Size = New System.Drawing.Size(59, 19)
        Me.labBarJunk03.Text = "RowState:"
        '
        'labRowState
        '
        Me.labRowState.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.labRowState.Name = "labRowState"
        Me.labRowState.Size = New System.Drawing.Size(54, 19)
        Me.labRowState.Text = "<none>"
        '
        'labBarJunk01
        '
        Me.labBarJunk01.Name = "labBarJunk01"
        Me.labBarJunk01.Size = New System.Drawing.Size(47, 19)
        Me.labBarJunk01.Text = "Record:"
        '
        'labCurrentRecord
        '
        Me.labCurrentRecord.BorderSides = CType(((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.labCurrentRecord.Name = "labCurrentRecord"
        Me.labCurrentRecord.Size = New System.Drawing.Size(17, 19)
        Me.labCurrentRecord.Text = "0"
        Me.labCurrentRecord.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'labBarJunk02
        '
        Me.labBarJunk02.BorderSides = CType(((System.Windows.Forms.ToolStripStatusLabelBorderSides.Top Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom)), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.labBarJunk02.Name = "labBarJunk02"
        Me.labBarJunk02.Size = New System.Drawing.Size(16, 19)
        Me.labBarJunk02.Text = "/"
        '
        'labTotalRecords
        '
        Me.labTotalRecords.BorderSides = CType(((System.Windows.Forms.ToolStripStatusLabelBorderSides.Top Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.labTotalRecords.Name = "labTotalRecords"
        Me.labTotalRecords.Size = New System.Drawing.Size(17, 19)
        Me.labTotalRecords.Text = "0"
        Me.labTotalRecords.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmEditorRisorse
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(844, 566)
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.barStatus)
        Me.Controls.Add(Me.barMain)
        Me.Controls.Add(Me.barMenu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.barMenu
        Me.Name = "frmEditorRisorse"
        Me.Text = "Editor Risorse"
        CType(Me.bsLocale, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.Panel1.ResumeLayout(False)
        Me.panMain.Panel2.ResumeLayout(False)
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.panGRD.Panel1.ResumeLayout(False)
        Me.panGRD.Panel2.ResumeLayout(False)
        Me.panGRD.Panel2.PerformLayout()
        CType(Me.panGRD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panGRD.ResumeLayout(False)
        CType(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.barEditor.ResumeLayout(False)
        Me.barEditor.PerformLayout()
        Me.barMain.ResumeLayout(False)
        Me.barMain.PerformLayout()
        Me.barMenu.ResumeLayout(False)
        Me.barMenu.PerformLayout()
        Me.barStatus.ResumeLayout(False)
        Me.barStatus.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents bsLocale As System.Windows.Forms.BindingSource
    Friend WithEvents labTabella As System.Windows.Forms.ToolStripLabel
    Friend WithEvents comTabella As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents panMain As System.Windows.Forms.SplitContainer
    Friend WithEvents grd As System.Windows.Forms.DataGridView
    Friend WithEvents pro As Jallavik.Framework.UI.PropertyGridEx.PropertyGridEx
    Friend WithEvents diaSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents comElemento As System.Windows.Forms.ComboBox
    Friend WithEvents buNewTable As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuNewTableEmpty As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewTableStructure As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewTableAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents panGRD As System.Windows.Forms.SplitContainer
    Friend WithEvents txtEditor As System.Windows.Forms.TextBox
    Friend WithEvents sep006 As ToolStripSeparator
    Friend WithEvents mnuNewTableStructureFromExternal As ToolStripMenuItem
    Friend WithEvents mnuNewTableAllFromExternal As ToolStripMenuItem
    Friend WithEvents barMain As ToolStrip
    Friend WithEvents buClose As ToolStripButton
    Friend WithEvents sep011 As ToolStripSeparator
    Friend WithEvents buOpen As ToolStripButton
    Friend WithEvents buSave As ToolStripButton
    Friend WithEvents sep012 As ToolStripSeparator
    Friend WithEvents buFirstRec As ToolStripButton
    Friend WithEvents buPrevRec As ToolStripButton
    Friend WithEvents buNextRec As ToolStripButton
    Friend WithEvents buLastRec As ToolStripButton
    Friend WithEvents sep013 As ToolStripSeparator
    Friend WithEvents sep014 As ToolStripSeparator
    Friend WithEvents buAddRecord As ToolStripButton
    Friend WithEvents buDelRecord As ToolStripButton
    Friend WithEvents sep015 As ToolStripSeparator
    Friend WithEvents buTools As ToolStripDropDownButton
    Friend WithEvents mnuToolsEndEdit As ToolStripMenuItem
    Friend WithEvents mnuToolsSetNull As ToolStripMenuItem
    Friend WithEvents barMenu As MenuStrip
    Friend WithEvents mnuFile As ToolStripMenuItem
    Friend WithEvents mnuEdit As ToolStripMenuItem
    Friend WithEvents mnuView As ToolStripMenuItem
    Friend WithEvents mnuViewFirstRecord As ToolStripMenuItem
    Friend WithEvents mnuViewPrevRecord As ToolStripMenuItem
    Friend WithEvents mnuViewNextRecord As ToolStripMenuItem
    Friend WithEvents mnuViewLastRecord As ToolStripMenuItem
    Friend WithEvents mnuFileOpen As ToolStripMenuItem
    Friend WithEvents mnuFileSave As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents mnuFileClose As ToolStripMenuItem
    Friend WithEvents mnuEditAddRecord As ToolStripMenuItem
    Friend WithEvents mnuEditDelRecord As ToolStripMenuItem
    Friend WithEvents diaOpen As OpenFileDialog
    Friend WithEvents barStatus As StatusStrip
    Friend WithEvents buClone As ToolStripSplitButton
    Friend WithEvents mnuCloneCurrentRecord As ToolStripMenuItem
    Friend WithEvents mnuCloneCurrentRecordToExternal As ToolStripMenuItem
    Friend WithEvents sep007 As ToolStripSeparator
    Friend WithEvents mnuCloneAllRecords As ToolStripMenuItem
    Friend WithEvents mnuCloneAllRecordsToExternal As ToolStripMenuItem
    Friend WithEvents mnuToolsShowStats As ToolStripMenuItem
    Friend WithEvents labInfo As ToolStripStatusLabel
    Friend WithEvents labBarJunk01 As ToolStripStatusLabel
    Friend WithEvents labCurrentRecord As ToolStripStatusLabel
    Friend WithEvents labTotalRecords As ToolStripStatusLabel
    Friend WithEvents labBarJunk02 As ToolStripStatusLabel
    Friend WithEvents labBarJunk03 As ToolStripStatusLabel
    Friend WithEvents labRowState As ToolStripStatusLabel
    Friend WithEvents barEditor As ToolStrip
    Friend WithEvents buEditor As ToolStripButton
End Class
End Namespace
