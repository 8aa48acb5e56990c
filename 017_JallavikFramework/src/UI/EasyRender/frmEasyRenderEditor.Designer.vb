Namespace Jallavik.Framework.UI.EasyRender
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEasyRenderEditor
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEasyRenderEditor))
        Me.barEdit = New System.Windows.Forms.ToolStrip()
        Me.buNew = New System.Windows.Forms.ToolStripButton()
        Me.buOpen = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuOpenNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.sep031 = New System.Windows.Forms.ToolStripSeparator()
        Me.buSave = New System.Windows.Forms.ToolStripButton()
        Me.buSaveAs = New System.Windows.Forms.ToolStripButton()
        Me.sep032 = New System.Windows.Forms.ToolStripSeparator()
        Me.comViewItem = New System.Windows.Forms.ToolStripComboBox()
        Me.barStatus = New System.Windows.Forms.StatusStrip()
        Me.labStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.labInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.barMenu = New System.Windows.Forms.MenuStrip()
        Me.mnuTheme = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuThemeNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuThemeOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuThemeOpenNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuThemeSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.sep001 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuThemeSaveAsINI = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuThemeOpenAsINI = New System.Windows.Forms.ToolStripMenuItem()
        Me.sep002 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuThemeSaveAsBMP = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuThemeOpenAsBMP = New System.Windows.Forms.ToolStripMenuItem()
        Me.sep003 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuThemeClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewColorTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.sep011 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuViewMenuStrip = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewToolStrip = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewToolStripControls = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewToolStripButton = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewDropDownButton = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewSplitButton = New System.Windows.Forms.ToolStripMenuItem()
        Me.sep012 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuViewStatusBar = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewPanel = New System.Windows.Forms.ToolStripMenuItem()
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.proRender = New Jallavik.Framework.UI.PropertyGridEx.PropertyGridEx()
        Me.fraPreviewToolStrip = New System.Windows.Forms.GroupBox()
        Me.barPreview = New System.Windows.Forms.ToolStrip()
        Me.bu001 = New System.Windows.Forms.ToolStripButton()
        Me.bu002 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ElementoFittizio1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ElementoFittizio2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.sep801 = New System.Windows.Forms.ToolStripSeparator()
        Me.bu003 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.bu004 = New System.Windows.Forms.ToolStripButton()
        Me.bu005 = New System.Windows.Forms.ToolStripButton()
        Me.sep802 = New System.Windows.Forms.ToolStripSeparator()
        Me.bu006 = New System.Windows.Forms.ToolStripSplitButton()
        Me.SceltaFittizia1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SceltaFittizia2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.bu008 = New System.Windows.Forms.ToolStripLabel()
        Me.bu007 = New System.Windows.Forms.ToolStripTextBox()
        Me.bu009 = New System.Windows.Forms.ToolStripComboBox()
        Me.fraPreviewStatusBar = New System.Windows.Forms.GroupBox()
        Me.BarStatusPreview = New System.Windows.Forms.StatusStrip()
        Me.pa001 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pa003 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pa002 = New System.Windows.Forms.ToolStripProgressBar()
        Me.pa004 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.Opzione2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Opzione1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.pa005 = New System.Windows.Forms.ToolStripSplitButton()
        Me.Opzione1ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Opzione2ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.picPalette = New System.Windows.Forms.PictureBox()
        Me.diaOpen = New System.Windows.Forms.OpenFileDialog()
        Me.diaSave = New System.Windows.Forms.SaveFileDialog()
        Me.barEdit.SuspendLayout()
        Me.barStatus.SuspendLayout()
        Me.barMenu.SuspendLayout()
        Me.panMain.SuspendLayout()
        Me.fraPreviewToolStrip.SuspendLayout()
        Me.barPreview.SuspendLayout()
        Me.fraPreviewStatusBar.SuspendLayout()
        Me.BarStatusPreview.SuspendLayout()
        CType(Me.picPalette, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'barEdit
        '
        Me.barEdit.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.barEdit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buNew, Me.buOpen, Me.sep031, Me.buSave, Me.buSaveAs, Me.sep032, Me.comViewItem})
        Me.barEdit.Location = New System.Drawing.Point(0, 24)
        Me.barEdit.Name = "barEdit"
        Me.barEdit.Size = New System.Drawing.Size(682, 25)
        Me.barEdit.TabIndex = 0
        Me.barEdit.Text = "ToolStrip1"
        '
        'buNew
        '
        Me.buNew.Image = My.Resources.Resources.tbrAdds16
        Me.buNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buNew.Name = "buNew"
        Me.buNew.Size = New System.Drawing.Size(58, 22)
        Me.buNew.Text = "Nuovo"
        Me.buNew.ToolTipText = "Crea un nuovo tema di colore"
        '
        'buOpen
        '
        Me.buOpen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpenNew})
        Me.buOpen.Image = My.Resources.Resources.tbrOpenFs16
        Me.buOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buOpen.Name = "buOpen"
        Me.buOpen.Size = New System.Drawing.Size(55, 22)
        Me.buOpen.Text = "Apri"
        '
        'mnuOpenNew
        '
        Me.mnuOpenNew.Name = "mnuOpenNew"
        Me.mnuOpenNew.Size = New System.Drawing.Size(269, 22)
        Me.mnuOpenNew.Text = "Nuovo tema con stile ""Redmond 2007""..."
        '
        'sep031
        '
        Me.sep031.Name = "sep031"
        Me.sep031.Size = New System.Drawing.Size(6, 25)
        '
        'buSave
        '
        Me.buSave.Enabled = False
        Me.buSave.Image = My.Resources.Resources.tbrSaves16
        Me.buSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buSave.Name = "buSave"
        Me.buSave.Size = New System.Drawing.Size(53, 22)
        Me.buSave.Text = "Salva"
        Me.buSave.ToolTipText = "Salva il tema tra gli altri presenti nel software"
        '
        'buSaveAs
        '
        Me.buSaveAs.Enabled = False
        Me.buSaveAs.Image = My.Resources.Resources.tbrSaveAsThemes16
        Me.buSaveAs.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buSaveAs.Name = "buSaveAs"
        Me.buSaveAs.Size = New System.Drawing.Size(64, 22)
        Me.buSaveAs.Text = "Esporta"
        Me.buSaveAs.ToolTipText = "Esporta il tema su file INI"
        '
        'sep032
        '
        Me.sep032.Name = "sep032"
        Me.sep032.Size = New System.Drawing.Size(6, 25)
        '
        'comViewItem
        '
        Me.comViewItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comViewItem.Items.AddRange(New Object() {"Generale", "Tavolozza dei colori (non supportato)", "Barra dei menù", "Barra degli strumenti", "Elementi funzionali della barra degli strumenti", "Pulsante della barra degli strumenti", "Pulsante ""Drop Down""", "Pulsante ""Split Button""", "Barra di stato in fondo", "Pannelli della barra di stato"})
        Me.comViewItem.MaxDropDownItems = 10
        Me.comViewItem.Name = "comViewItem"
        Me.comViewItem.Size = New System.Drawing.Size(300, 25)
        '
        'barStatus
        '
        Me.barStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.labStatus, Me.labInfo})
        Me.barStatus.Location = New System.Drawing.Point(0, 531)
        Me.barStatus.Name = "barStatus"
        Me.barStatus.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.barStatus.Size = New System.Drawing.Size(682, 25)
        Me.barStatus.TabIndex = 1
        Me.barStatus.Text = "StatusStrip1"
        '
        'labStatus
        '
        Me.labStatus.Name = "labStatus"
        Me.labStatus.Size = New System.Drawing.Size(620, 20)
        Me.labStatus.Spring = True
        Me.labStatus.Text = "Pronto."
        Me.labStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labInfo
        '
        Me.labInfo.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.labInfo.Image = My.Resources.Resources.tbrHelps16
        Me.labInfo.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.labInfo.Name = "labInfo"
        Me.labInfo.Size = New System.Drawing.Size(47, 20)
        Me.labInfo.Text = "Info"
        '
        'barMenu
        '
        Me.barMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTheme, Me.mnuView})
        Me.barMenu.Location = New System.Drawing.Point(0, 0)
        Me.barMenu.Name = "barMenu"
        Me.barMenu.Size = New System.Drawing.Size(682, 24)
        Me.barMenu.TabIndex = 3
        Me.barMenu.Text = "MenuStrip1"
        '
        'mnuTheme
        '
        Me.mnuTheme.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuThemeNew, Me.mnuThemeOpen, Me.mnuThemeSave, Me.sep001, Me.mnuThemeSaveAsINI, Me.mnuThemeOpenAsINI, Me.sep002, Me.mnuThemeSaveAsBMP, Me.mnuThemeOpenAsBMP, Me.sep003, Me.mnuThemeClose})
        Me.mnuTheme.Name = "mnuTheme"
        Me.mnuTheme.Size = New System.Drawing.Size(45, 20)
        Me.mnuTheme.Text = "&Tema"
        '
        'mnuThemeNew
        '
        Me.mnuThemeNew.Image = My.Resources.Resources.tbrAdds16
        Me.mnuThemeNew.Name = "mnuThemeNew"
        Me.mnuThemeNew.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.mnuThemeNew.Size = New System.Drawing.Size(230, 22)
        Me.mnuThemeNew.Text = "&Nuovo tema di colori..."
        '
        'mnuThemeOpen
        '
        Me.mnuThemeOpen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuThemeOpenNew})
        Me.mnuThemeOpen.Name = "mnuThemeOpen"
        Me.mnuThemeOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.mnuThemeOpen.Size = New System.Drawing.Size(230, 22)
        Me.mnuThemeOpen.Text = "&Apri tema esistente"
        '
        'mnuThemeOpenNew
        '
        Me.mnuThemeOpenNew.Name = "mnuThemeOpenNew"
        Me.mnuThemeOpenNew.Size = New System.Drawing.Size(269, 22)
        Me.mnuThemeOpenNew.Text = "Nuovo tema con stile ""Redmond 2007""..."
        '
        'mnuThemeSave
        '
        Me.mnuThemeSave.Enabled = False
        Me.mnuThemeSave.Image = My.Resources.Resources.tbrSaves16
        Me.mnuThemeSave.Name = "mnuThemeSave"
        Me.mnuThemeSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuThemeSave.Size = New System.Drawing.Size(230, 22)
        Me.mnuThemeSave.Text = "&Salva tema"
        '
        'sep001
        '
        Me.sep001.Name = "sep001"
        Me.sep001.Size = New System.Drawing.Size(227, 6)
        '
        'mnuThemeSaveAsINI
        '
        Me.mnuThemeSaveAsINI.Enabled = False
        Me.mnuThemeSaveAsINI.Image = My.Resources.Resources.tbrSaveAsThemes16
        Me.mnuThemeSaveAsINI.Name = "mnuThemeSaveAsINI"
        Me.mnuThemeSaveAsINI.Size = New System.Drawing.Size(230, 22)
        Me.mnuThemeSaveAsINI.Text = "&Esporta su file INI..."
        '
        'mnuThemeOpenAsINI
        '
        Me.mnuThemeOpenAsINI.Name = "mnuThemeOpenAsINI"
        Me.mnuThemeOpenAsINI.Size = New System.Drawing.Size(230, 22)
        Me.mnuThemeOpenAsINI.Text = "&Importa da file INI..."
        '
        'sep002
        '
        Me.sep002.Name = "sep002"
        Me.sep002.Size = New System.Drawing.Size(227, 6)
        '
        'mnuThemeSaveAsBMP
        '
        Me.mnuThemeSaveAsBMP.Enabled = False
        Me.mnuThemeSaveAsBMP.Name = "mnuThemeSaveAsBMP"
        Me.mnuThemeSaveAsBMP.Size = New System.Drawing.Size(230, 22)
        Me.mnuThemeSaveAsBMP.Text = "Esporta la &palette di colori..."
        '
        'mnuThemeOpenAsBMP
        '
        Me.mnuThemeOpenAsBMP.Name = "mnuThemeOpenAsBMP"
        Me.mnuThemeOpenAsBMP.Size = New System.Drawing.Size(230, 22)
        Me.mnuThemeOpenAsBMP.Text = "Importa la palette di &colori..."
        '
        'sep003
        '
        Me.sep003.Name = "sep003"
        Me.sep003.Size = New System.Drawing.Size(227, 6)
        '
        'mnuThemeClose
        '
        Me.mnuThemeClose.Image = My.Resources.Resources.tbrDels16
        Me.mnuThemeClose.Name = "mnuThemeClose"
        Me.mnuThemeClose.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me.mnuThemeClose.Size = New System.Drawing.Size(230, 22)
        Me.mnuThemeClose.Text = "C&hiudi"
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewAll, Me.mnuViewColorTable, Me.sep011, Me.mnuViewMenuStrip, Me.mnuViewToolStrip, Me.mnuViewToolStripControls, Me.mnuViewToolStripButton, Me.mnuViewDropDownButton, Me.mnuViewSplitButton, Me.sep012, Me.mnuViewStatusBar, Me.mnuViewPanel})
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(64, 20)
        Me.mnuView.Text = "&Visualizza"
        '
        'mnuViewAll
        '
        Me.mnuViewAll.Name = "mnuViewAll"
        Me.mnuViewAll.Size = New System.Drawing.Size(289, 22)
        Me.mnuViewAll.Tag = "0"
        Me.mnuViewAll.Text = "&Generale"
        '
        'mnuViewColorTable
        '
        Me.mnuViewColorTable.Image = My.Resources.Resources.palettes16
        Me.mnuViewColorTable.Name = "mnuViewColorTable"
        Me.mnuViewColorTable.Size = New System.Drawing.Size(289, 22)
        Me.mnuViewColorTable.Tag = "1"
        Me.mnuViewColorTable.Text = "&Tavolozza dei colori (non supportato)"
        '
        'sep011
        '
        Me.sep011.Name = "sep011"
        Me.sep011.Size = New System.Drawing.Size(286, 6)
        '
        'mnuViewMenuStrip
        '
        Me.mnuViewMenuStrip.Image = My.Resources.Resources.uiMenus16
        Me.mnuViewMenuStrip.Name = "mnuViewMenuStrip"
        Me.mnuViewMenuStrip.Size = New System.Drawing.Size(289, 22)
        Me.mnuViewMenuStrip.Tag = "2"
        Me.mnuViewMenuStrip.Text = "Barra dei &menù"
        '
        'mnuViewToolStrip
        '
        Me.mnuViewToolStrip.Image = My.Resources.Resources.uiToolbars16
        Me.mnuViewToolStrip.Name = "mnuViewToolStrip"
        Me.mnuViewToolStrip.Size = New System.Drawing.Size(289, 22)
        Me.mnuViewToolStrip.Tag = "3"
        Me.mnuViewToolStrip.Text = "Barra degli &strumenti"
        '
        'mnuViewToolStripControls
        '
        Me.mnuViewToolStripControls.Name = "mnuViewToolStripControls"
        Me.mnuViewToolStripControls.Size = New System.Drawing.Size(289, 22)
        Me.mnuViewToolStripControls.Tag = "4"
        Me.mnuViewToolStripControls.Text = "Elementi funzionali della barra degli strumenti"
        '
        'mnuViewToolStripButton
        '
        Me.mnuViewToolStripButton.Image = My.Resources.Resources.uiButtons16
        Me.mnuViewToolStripButton.Name = "mnuViewToolStripButton"
        Me.mnuViewToolStripButton.Size = New System.Drawing.Size(289, 22)
        Me.mnuViewToolStripButton.Tag = "5"
        Me.mnuViewToolStripButton.Text = "&Pulsante della barra degli strumenti"
        '
        'mnuViewDropDownButton
        '
        Me.mnuViewDropDownButton.Image = My.Resources.Resources.uiDropDowns16
        Me.mnuViewDropDownButton.Name = "mnuViewDropDownButton"
        Me.mnuViewDropDownButton.Size = New System.Drawing.Size(289, 22)
        Me.mnuViewDropDownButton.Tag = "6"
        Me.mnuViewDropDownButton.Text = "Pulsante ""Drop Down"""
        '
        'mnuViewSplitButton
        '
        Me.mnuViewSplitButton.Image = My.Resources.Resources.uiSplits16
        Me.mnuViewSplitButton.Name = "mnuViewSplitButton"
        Me.mnuViewSplitButton.Size = New System.Drawing.Size(289, 22)
        Me.mnuViewSplitButton.Tag = "7"
        Me.mnuViewSplitButton.Text = "Pulsante ""Split button"""
        '
        'sep012
        '
        Me.sep012.Name = "sep012"
        Me.sep012.Size = New System.Drawing.Size(286, 6)
        '
        'mnuViewStatusBar
        '
        Me.mnuViewStatusBar.Image = My.Resources.Resources.uiStatusBars16
        Me.mnuViewStatusBar.Name = "mnuViewStatusBar"
        Me.mnuViewStatusBar.Size = New System.Drawing.Size(289, 22)
        Me.mnuViewStatusBar.Tag = "8"
        Me.mnuViewStatusBar.Text = "Barra di &stato in fondo"
        '
        'mnuViewPanel
        '
        Me.mnuViewPanel.Image = My.Resources.Resources.uiPanels16
        Me.mnuViewPanel.Name = "mnuViewPanel"
        Me.mnuViewPanel.Size = New System.Drawing.Size(289, 22)
        Me.mnuViewPanel.Tag = "9"
        Me.mnuViewPanel.Text = "P&annelli della barra di stato"
        '
        'panMain
        '
        Me.panMain.ColumnCount = 1
        Me.panMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panMain.Controls.Add(Me.proRender, 0, 3)
        Me.panMain.Controls.Add(Me.fraPreviewToolStrip, 0, 1)
        Me.panMain.Controls.Add(Me.fraPreviewStatusBar, 0, 2)
        Me.panMain.Controls.Add(Me.picPalette, 0, 0)
        Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMain.Location = New System.Drawing.Point(0, 49)
        Me.panMain.Name = "panMain"
        Me.panMain.RowCount = 4
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panMain.Size = New System.Drawing.Size(682, 482)
        Me.panMain.TabIndex = 4
        '
        'proRender
        '
        '
        '
        '
        Me.proRender.DocCommentDescription.AccessibleName = Nothing
        Me.proRender.DocCommentDescription.AutoEllipsis = True
        Me.proRender.DocCommentDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.proRender.DocCommentDescription.Location = New System.Drawing.Point(3, 19)
        Me.proRender.DocCommentDescription.Name = Nothing
        Me.proRender.DocCommentDescription.Size = New System.Drawing.Size(670, 36)
        Me.proRender.DocCommentDescription.TabIndex = 1
        Me.proRender.DocCommentImage = Nothing
        '
        '
        '
        Me.proRender.DocCommentTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.proRender.DocCommentTitle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.proRender.DocCommentTitle.Location = New System.Drawing.Point(3, 3)
        Me.proRender.DocCommentTitle.Name = Nothing
        Me.proRender.DocCommentTitle.Size = New System.Drawing.Size(670, 16)
        Me.proRender.DocCommentTitle.TabIndex = 0
        Me.proRender.DocCommentTitle.UseMnemonic = False
        Me.proRender.Dock = System.Windows.Forms.DockStyle.Fill
        Me.proRender.Location = New System.Drawing.Point(3, 174)
        Me.proRender.Name = "proRender"
        Me.proRender.SelectedObject = Me.proRender.Item
        Me.proRender.ShowCustomProperties = True
        Me.proRender.Size = New System.Drawing.Size(676, 305)
        Me.proRender.TabIndex = 2
        Me.proRender.ToolbarVisible = False
        '
        '
        '
        Me.proRender.ToolStrip.AccessibleName = "Barra degli strumenti"
        Me.proRender.ToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.proRender.ToolStrip.AllowMerge = False
        Me.proRender.ToolStrip.AutoSize = False
        Me.proRender.ToolStrip.CanOverflow = False
        Me.proRender.ToolStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.proRender.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.proRender.ToolStrip.Location = New System.Drawing.Point(0, 1)
        Me.proRender.ToolStrip.Name = Nothing
        Me.proRender.ToolStrip.Padding = New System.Windows.Forms.Padding(2, 0, 1, 0)
        Me.proRender.ToolStrip.Size = New System.Drawing.Size(588, 25)
        Me.proRender.ToolStrip.TabIndex = 1
        Me.proRender.ToolStrip.TabStop = True
        Me.proRender.ToolStrip.Text = "PropertyGridToolBar"
        Me.proRender.ToolStrip.Visible = False
        Me.proRender.Visible = False
        '
        'fraPreviewToolStrip
        '
        Me.fraPreviewToolStrip.AutoSize = True
        Me.fraPreviewToolStrip.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.fraPreviewToolStrip.Controls.Add(Me.barPreview)
        Me.fraPreviewToolStrip.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fraPreviewToolStrip.Location = New System.Drawing.Point(3, 53)
        Me.fraPreviewToolStrip.Name = "fraPreviewToolStrip"
        Me.fraPreviewToolStrip.Size = New System.Drawing.Size(676, 64)
        Me.fraPreviewToolStrip.TabIndex = 3
        Me.fraPreviewToolStrip.TabStop = False
        Me.fraPreviewToolStrip.Text = " Anteprima barra degli strumenti "
        Me.fraPreviewToolStrip.Visible = False
        '
        'barPreview
        '
        Me.barPreview.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.barPreview.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.bu001, Me.bu002, Me.sep801, Me.bu003, Me.ToolStripSeparator1, Me.bu004, Me.bu005, Me.sep802, Me.bu006, Me.bu008, Me.bu007, Me.bu009})
        Me.barPreview.Location = New System.Drawing.Point(3, 17)
        Me.barPreview.Name = "barPreview"
        Me.barPreview.Size = New System.Drawing.Size(670, 44)
        Me.barPreview.TabIndex = 0
        Me.barPreview.Text = "ToolStrip1"
        '
        'bu001
        '
        Me.bu001.Image = My.Resources.Resources.uiButtons24
        Me.bu001.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.bu001.Name = "bu001"
        Me.bu001.Size = New System.Drawing.Size(52, 41)
        Me.bu001.Text = "Pulsante"
        Me.bu001.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.bu001.ToolTipText = "Elemento fittizio di esempio, non associato ad alcuna funzione."
        '
        'bu002
        '
        Me.bu002.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ElementoFittizio1ToolStripMenuItem, Me.ElementoFittizio2ToolStripMenuItem})
        Me.bu002.Image = My.Resources.Resources.uiDropDowns24
        Me.bu002.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.bu002.Name = "bu002"
        Me.bu002.Size = New System.Drawing.Size(43, 41)
        Me.bu002.Text = "Drop"
        Me.bu002.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.bu002.ToolTipText = "Elemento fittizio di esempio, non associato ad alcuna funzione."
        '
        'ElementoFittizio1ToolStripMenuItem
        '
        Me.ElementoFittizio1ToolStripMenuItem.Name = "ElementoFittizio1ToolStripMenuItem"
        Me.ElementoFittizio1ToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.ElementoFittizio1ToolStripMenuItem.Text = "DropDownButton: Elemento fittizio 1"
        '
        'ElementoFittizio2ToolStripMenuItem
        '
        Me.ElementoFittizio2ToolStripMenuItem.Name = "ElementoFittizio2ToolStripMenuItem"
        Me.ElementoFittizio2ToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.ElementoFittizio2ToolStripMenuItem.Text = "DropDownButton: Elemento fittizio 2"
        '
        'sep801
        '
        Me.sep801.Name = "sep801"
        Me.sep801.Size = New System.Drawing.Size(6, 44)
        '
        'bu003
        '
        Me.bu003.Enabled = False
        Me.bu003.Image = My.Resources.Resources.tbrSaves24
        Me.bu003.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.bu003.Name = "bu003"
        Me.bu003.Size = New System.Drawing.Size(63, 41)
        Me.bu003.Text = "Disabilitato"
        Me.bu003.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.bu003.ToolTipText = "Elemento fittizio di esempio, non associato ad alcuna funzione."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 44)
        '
        'bu004
        '
        Me.bu004.Checked = True
        Me.bu004.CheckOnClick = True
        Me.bu004.CheckState = System.Windows.Forms.CheckState.Checked
        Me.bu004.Image = My.Resources.Resources.uiCheckBox1s24
        Me.bu004.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.bu004.Name = "bu004"
        Me.bu004.Size = New System.Drawing.Size(66, 41)
        Me.bu004.Text = "Selezionato"
        Me.bu004.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.bu004.ToolTipText = "Elemento fittizio di esempio, non associato ad alcuna funzione."
        '
        'bu005
        '
        Me.bu005.CheckOnClick = True
        Me.bu005.Image = My.Resources.Resources.uiCheckBox3s24
        Me.bu005.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.bu005.Name = "bu005"
        Me.bu005.Size = New System.Drawing.Size(72, 41)
        Me.bu005.Text = "Selezionabile"
        Me.bu005.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.bu005.ToolTipText = "Elemento fittizio di esempio, non associato ad alcuna funzione."
        '
        'sep802
        '
        Me.sep802.Name = "sep802"
        Me.sep802.Size = New System.Drawing.Size(6, 44)
        '
        'bu006
        '
        Me.bu006.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SceltaFittizia1ToolStripMenuItem, Me.SceltaFittizia2ToolStripMenuItem})
        Me.bu006.Image = My.Resources.Resources.uiSplits24
        Me.bu006.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.bu006.Name = "bu006"
        Me.bu006.Size = New System.Drawing.Size(43, 41)
        Me.bu006.Text = "Split"
        Me.bu006.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.bu006.ToolTipText = "Elemento fittizio di esempio, non associato ad alcuna funzione."
        '
        'SceltaFittizia1ToolStripMenuItem
        '
        Me.SceltaFittizia1ToolStripMenuItem.Name = "SceltaFittizia1ToolStripMenuItem"
        Me.SceltaFittizia1ToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.SceltaFittizia1ToolStripMenuItem.Text = "SplitButton: Scelta fittizia 1"
        '
        'SceltaFittizia2ToolStripMenuItem
        '
        Me.SceltaFittizia2ToolStripMenuItem.Name = "SceltaFittizia2ToolStripMenuItem"
        Me.SceltaFittizia2ToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.SceltaFittizia2ToolStripMenuItem.Text = "SplitButton: Scelta fittizia 2"
        '
        'bu008
        '
        Me.bu008.Name = "bu008"
        Me.bu008.Size = New System.Drawing.Size(36, 41)
        Me.bu008.Text = "Scrivi:"
        Me.bu008.ToolTipText = "Elemento fittizio di esempio, non associato ad alcuna funzione."
        '
        'bu007
        '
        Me.bu007.Name = "bu007"
        Me.bu007.Size = New System.Drawing.Size(100, 44)
        Me.bu007.ToolTipText = "Elemento fittizio di esempio, non associato ad alcuna funzione."
        '
        'bu009
        '
        Me.bu009.Name = "bu009"
        Me.bu009.Size = New System.Drawing.Size(121, 44)
        Me.bu009.ToolTipText = "Elemento fittizio di esempio, non associato ad alcuna funzione."
        '
        'fraPreviewStatusBar
        '
        Me.fraPreviewStatusBar.AutoSize = True
        Me.fraPreviewStatusBar.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.fraPreviewStatusBar.Controls.Add(Me.BarStatusPreview)
        Me.fraPreviewStatusBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fraPreviewStatusBar.Location = New System.Drawing.Point(3, 123)
        Me.fraPreviewStatusBar.Name = "fraPreviewStatusBar"
        Me.fraPreviewStatusBar.Size = New System.Drawing.Size(676, 45)
        Me.fraPreviewStatusBar.TabIndex = 4
        Me.fraPreviewStatusBar.TabStop = False
        Me.fraPreviewStatusBar.Text = " Anteprima barra di stato "
        Me.fraPreviewStatusBar.Visible = False
        '
        'BarStatusPreview
        '
        Me.BarStatusPreview.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.pa001, Me.pa003, Me.pa002, Me.pa004, Me.pa005})
        Me.BarStatusPreview.Location = New System.Drawing.Point(3, 17)
        Me.BarStatusPreview.Name = "BarStatusPreview"
        Me.BarStatusPreview.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.BarStatusPreview.Size = New System.Drawing.Size(670, 25)
        Me.BarStatusPreview.TabIndex = 0
        Me.BarStatusPreview.Text = "StatusStrip1"
        '
        'pa001
        '
        Me.pa001.Image = My.Resources.Resources.uiStatusBars16
        Me.pa001.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.pa001.Name = "pa001"
        Me.pa001.Size = New System.Drawing.Size(338, 20)
        Me.pa001.Spring = True
        Me.pa001.Text = "Questa è una barra di esempio."
        Me.pa001.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.pa001.ToolTipText = "Elemento fittizio di esempio, non associato ad alcuna funzione."
        '
        'pa003
        '
        Me.pa003.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.pa003.Image = My.Resources.Resources.UpdWorkings16
        Me.pa003.Name = "pa003"
        Me.pa003.Size = New System.Drawing.Size(97, 20)
        Me.pa003.Text = "Avanzamento:"
        Me.pa003.ToolTipText = "Elemento fittizio di esempio, non associato ad alcuna funzione."
        '
        'pa002
        '
        Me.pa002.Name = "pa002"
        Me.pa002.Size = New System.Drawing.Size(100, 19)
        Me.pa002.ToolTipText = "Elemento fittizio di esempio, non associato ad alcuna funzione."
        Me.pa002.Value = 33
        '
        'pa004
        '
        Me.pa004.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Opzione2ToolStripMenuItem, Me.Opzione1ToolStripMenuItem})
        Me.pa004.Image = My.Resources.Resources.uiDropDowns16
        Me.pa004.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.pa004.Name = "pa004"
        Me.pa004.Size = New System.Drawing.Size(59, 23)
        Me.pa004.Text = "Drop"
        Me.pa004.ToolTipText = "Elemento fittizio di esempio, non associato ad alcuna funzione."
        '
        'Opzione2ToolStripMenuItem
        '
        Me.Opzione2ToolStripMenuItem.Name = "Opzione2ToolStripMenuItem"
        Me.Opzione2ToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.Opzione2ToolStripMenuItem.Text = "Opzione 1"
        '
        'Opzione1ToolStripMenuItem
        '
        Me.Opzione1ToolStripMenuItem.Name = "Opzione1ToolStripMenuItem"
        Me.Opzione1ToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.Opzione1ToolStripMenuItem.Text = "Opzione 2"
        '
        'pa005
        '
        Me.pa005.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Opzione1ToolStripMenuItem1, Me.Opzione2ToolStripMenuItem1})
        Me.pa005.Image = My.Resources.Resources.uiSplits16
        Me.pa005.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.pa005.Name = "pa005"
        Me.pa005.Size = New System.Drawing.Size(59, 23)
        Me.pa005.Text = "Split"
        Me.pa005.ToolTipText = "Elemento fittizio di esempio, non associato ad alcuna funzione."
        '
        'Opzione1ToolStripMenuItem1
        '
        Me.Opzione1ToolStripMenuItem1.Name = "Opzione1ToolStripMenuItem1"
        Me.Opzione1ToolStripMenuItem1.Size = New System.Drawing.Size(122, 22)
        Me.Opzione1ToolStripMenuItem1.Text = "Opzione 1"
        '
        'Opzione2ToolStripMenuItem1
        '
        Me.Opzione2ToolStripMenuItem1.Name = "Opzione2ToolStripMenuItem1"
        Me.Opzione2ToolStripMenuItem1.Size = New System.Drawing.Size(122, 22)
        Me.Opzione2ToolStripMenuItem1.Text = "Opzione 2"
        '
        'picPalette
        '
        Me.picPalette.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picPalette.Location = New System.Drawing.Point(0, 0)
        Me.picPalette.Margin = New System.Windows.Forms.Padding(0)
        Me.picPalette.Name = "picPalette"
        Me.picPalette.Size = New System.Drawing.Size(682, 50)
        Me.picPalette.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picPalette.TabIndex = 5
        Me.picPalette.TabStop = False
        Me.picPalette.Visible = False
        '
        'diaOpen
        '
        Me.diaOpen.FileName = "OpenFileDialog1"
        '
        'frmEasyRenderEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(682, 556)
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.barStatus)
        Me.Controls.Add(Me.barEdit)
        Me.Controls.Add(Me.barMenu)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.barMenu
        Me.MinimumSize = New System.Drawing.Size(690, 590)
        Me.Name = "frmEasyRenderEditor"
        Me.Text = "Editor dei temi Jallavik"
        Me.barEdit.ResumeLayout(False)
        Me.barEdit.PerformLayout()
        Me.barStatus.ResumeLayout(False)
        Me.barStatus.PerformLayout()
        Me.barMenu.ResumeLayout(False)
        Me.barMenu.PerformLayout()
        Me.panMain.ResumeLayout(False)
        Me.panMain.PerformLayout()
        Me.fraPreviewToolStrip.ResumeLayout(False)
        Me.fraPreviewToolStrip.PerformLayout()
        Me.barPreview.ResumeLayout(False)
        Me.barPreview.PerformLayout()
        Me.fraPreviewStatusBar.ResumeLayout(False)
        Me.fraPreviewStatusBar.PerformLayout()
        Me.BarStatusPreview.ResumeLayout(False)
        Me.BarStatusPreview.PerformLayout()
        CType(Me.picPalette, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents barEdit As System.Windows.Forms.ToolStrip
    Friend WithEvents barStatus As System.Windows.Forms.StatusStrip
    Friend WithEvents proRender As Jallavik.Framework.UI.PropertyGridEx.PropertyGridEx
    Friend WithEvents buOpen As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents sep031 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents buSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents buSaveAs As System.Windows.Forms.ToolStripButton
    Friend WithEvents labStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents labInfo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents barMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuTheme As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuThemeNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuThemeOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuThemeSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sep001 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuThemeSaveAsINI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuThemeOpenAsINI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sep002 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuThemeSaveAsBMP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuThemeOpenAsBMP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sep003 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuThemeClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewColorTable As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sep011 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuViewToolStrip As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewToolStripButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewSplitButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sep012 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuViewStatusBar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewPanel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents buNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents sep032 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents comViewItem As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents fraPreviewToolStrip As System.Windows.Forms.GroupBox
    Friend WithEvents barPreview As System.Windows.Forms.ToolStrip
    Friend WithEvents bu001 As System.Windows.Forms.ToolStripButton
    Friend WithEvents bu002 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents sep801 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents bu003 As System.Windows.Forms.ToolStripButton
    Friend WithEvents bu004 As System.Windows.Forms.ToolStripButton
    Friend WithEvents bu005 As System.Windows.Forms.ToolStripButton
    Friend WithEvents sep802 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents bu006 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents bu007 As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents bu008 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents bu009 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents fraPreviewStatusBar As System.Windows.Forms.GroupBox
    Friend WithEvents BarStatusPreview As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ElementoFittizio1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ElementoFittizio2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SceltaFittizia1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SceltaFittizia2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pa001 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents pa003 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents pa002 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents pa004 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents pa005 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents Opzione2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Opzione1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Opzione1ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Opzione2ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewMenuStrip As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewDropDownButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents diaOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents diaSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents mnuViewToolStripControls As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents picPalette As System.Windows.Forms.PictureBox
    Friend WithEvents mnuOpenNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuThemeOpenNew As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
