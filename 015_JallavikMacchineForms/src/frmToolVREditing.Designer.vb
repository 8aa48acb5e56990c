Partial Class frmToolVREditing
    Inherits Jallavik.Framework.UI.DockingSuite.Docking.DockContent

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form.
    'Può essere modificata utilizzando Progettazione Windows Form.  
    'Non modificarla utilizzando l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmToolVREditing))
        Me.lisConds = New System.Windows.Forms.CheckedListBox()
        Me.panRequisiti = New System.Windows.Forms.SplitContainer()
        Me.grdRequisiti = New Jallavik.Framework.UI.List.ucDataListView()
        Me.tabFiltroCar = New Jallavik.Framework.UI.Tabs.TabStrip()
        Me.P0Car = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.P1Car = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.P2Car = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.P3Car = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.P9Car = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.buFiltroRaccoltaCartelli = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuAllRaccolteCartelli = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepFiltroRaccoltaCartelli = New System.Windows.Forms.ToolStripSeparator()
        Me.panRischio1 = New System.Windows.Forms.GroupBox()
        Me.panRischio2 = New System.Windows.Forms.GroupBox()
        Me.barSelection = New Guifreaks.NavigationBar.NaviBar(Me.components)
        Me.band1 = New Guifreaks.NavigationBar.NaviBand(Me.components)
        Me.panPericoliSel = New Guifreaks.NavigationBar.NaviGroup(Me.components)
        Me.labPericoli = New System.Windows.Forms.Label()
        Me.panPericoliCommands = New Guifreaks.NavigationBar.NaviGroup(Me.components)
        Me.tabPericoliCommands = New System.Windows.Forms.TableLayoutPanel()
        Me.labSelectPericolo = New System.Windows.Forms.LinkLabel()
        Me.labUnSelectPericolo = New System.Windows.Forms.LinkLabel()
        Me.band2 = New Guifreaks.NavigationBar.NaviBand(Me.components)
        Me.panCartelliSel = New Guifreaks.NavigationBar.NaviGroup(Me.components)
        Me.labCartelli = New System.Windows.Forms.Label()
        Me.panCartelliCommands = New Guifreaks.NavigationBar.NaviGroup(Me.components)
        Me.tabCartelliCommands = New System.Windows.Forms.TableLayoutPanel()
        Me.labSelectCartello = New System.Windows.Forms.LinkLabel()
        Me.labUnSelectCartello = New System.Windows.Forms.LinkLabel()
        Me.band0 = New Guifreaks.NavigationBar.NaviBand(Me.components)
        Me.panCondOp = New Guifreaks.NavigationBar.NaviGroup(Me.components)
        Me.tabCondOp = New System.Windows.Forms.TableLayoutPanel()
        Me.labEditConds = New System.Windows.Forms.LinkLabel()
        Me.band4 = New Guifreaks.NavigationBar.NaviBand(Me.components)
        Me.panPictures = New Guifreaks.NavigationBar.NaviGroup(Me.components)
        Me.labAllegati = New System.Windows.Forms.Label()
        Me.panPicCommands = New Guifreaks.NavigationBar.NaviGroup(Me.components)
        Me.tabPicCommands = New System.Windows.Forms.TableLayoutPanel()
        Me.labAddPicture = New System.Windows.Forms.LinkLabel()
        Me.labSaveAllPictures = New System.Windows.Forms.LinkLabel()
        Me.labProPicture = New System.Windows.Forms.LinkLabel()
        Me.labSavePicture = New System.Windows.Forms.LinkLabel()
        Me.labDelPicture = New System.Windows.Forms.LinkLabel()
        Me.cheDisablePicture = New System.Windows.Forms.CheckBox()
        Me.band5 = New Guifreaks.NavigationBar.NaviBand(Me.components)
        Me.panRequisitiSel = New Guifreaks.NavigationBar.NaviGroup(Me.components)
        Me.labRequisiti = New System.Windows.Forms.Label()
        Me.band3 = New Guifreaks.NavigationBar.NaviBand(Me.components)
        Me.panSRInfo = New Guifreaks.NavigationBar.NaviGroup(Me.components)
        Me.tabSRInfo = New System.Windows.Forms.TableLayoutPanel()
        Me.labInfo = New System.Windows.Forms.LinkLabel()
        Me.labConverti = New System.Windows.Forms.LinkLabel()
        Me.panSR2 = New Guifreaks.NavigationBar.NaviGroup(Me.components)
        Me.tabSR2 = New System.Windows.Forms.TableLayoutPanel()
        Me.labSR2 = New System.Windows.Forms.Label()
        Me.picSR2 = New System.Windows.Forms.PictureBox()
        Me.panSR1 = New Guifreaks.NavigationBar.NaviGroup(Me.components)
        Me.tabSR1 = New System.Windows.Forms.TableLayoutPanel()
        Me.picSR1 = New System.Windows.Forms.PictureBox()
        Me.labSR1 = New System.Windows.Forms.Label()
        Me.T1 = New Jallavik.Framework.UI.PropertyTree.PropertyTree()
        Me.P1 = New Jallavik.Framework.UI.PropertyTree.PropertyPane()
        Me.panPericoli = New System.Windows.Forms.SplitContainer()
        Me.grdPericoliRaccolte = New Jallavik.Macchine.Forms.UI.Grids.grdPericoliDataListView()
        Me.tabFiltroPer = New Jallavik.Framework.UI.Tabs.TabStrip()
        Me.P0Per = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.P1Per = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.P2Per = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.P3Per = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.buFiltroRaccoltaPericoli = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuAllRaccoltePericoli = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepFiltroRaccoltaPericoli = New System.Windows.Forms.ToolStripSeparator()
        Me.grdPericoliSelezione = New Jallavik.Macchine.Forms.UI.Grids.grdPericoliDataListView()
        Me.labJunk02 = New System.Windows.Forms.Label()
        Me.P2 = New Jallavik.Framework.UI.PropertyTree.PropertyPane()
        Me.panCartelli = New System.Windows.Forms.SplitContainer()
        Me.grdCartelliRaccolte = New Jallavik.Macchine.Forms.UI.Grids.grdCartelliDataListView()
        Me.grdCartelliSelezione = New Jallavik.Macchine.Forms.UI.Grids.grdCartelliDataListView()
        Me.labJunk01 = New System.Windows.Forms.Label()
        Me.P3 = New Jallavik.Framework.UI.PropertyTree.PropertyPane()
        Me.panRischio = New System.Windows.Forms.TableLayoutPanel()
        Me.P4 = New Jallavik.Framework.UI.PropertyTree.PropertyPane()
        Me.grdImmagini = New Jallavik.Framework.UI.List.ucDataListView()
        Me.tabFiltroPic = New Jallavik.Framework.UI.Tabs.TabStrip()
        Me.P0Pic = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.P1Pic = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.P5 = New Jallavik.Framework.UI.PropertyTree.PropertyPane()
        Me.P0 = New Jallavik.Framework.UI.PropertyTree.PropertyPane()
        Me.hlpProv = New System.Windows.Forms.HelpProvider()
        CType(Me.panRequisiti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panRequisiti.Panel1.SuspendLayout()
        Me.panRequisiti.SuspendLayout()
        CType(Me.grdRequisiti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabFiltroCar.SuspendLayout()
        CType(Me.barSelection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.barSelection.SuspendLayout()
        Me.band1.ClientArea.SuspendLayout()
        Me.band1.SuspendLayout()
        CType(Me.panPericoliSel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panPericoliSel.SuspendLayout()
        CType(Me.panPericoliCommands, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panPericoliCommands.SuspendLayout()
        Me.tabPericoliCommands.SuspendLayout()
        Me.band2.ClientArea.SuspendLayout()
        Me.band2.SuspendLayout()
        CType(Me.panCartelliSel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panCartelliSel.SuspendLayout()
        CType(Me.panCartelliCommands, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panCartelliCommands.SuspendLayout()
        Me.tabCartelliCommands.SuspendLayout()
        Me.band0.ClientArea.SuspendLayout()
        Me.band0.SuspendLayout()
        CType(Me.panCondOp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panCondOp.SuspendLayout()
        Me.tabCondOp.SuspendLayout()
        Me.band4.ClientArea.SuspendLayout()
        Me.band4.SuspendLayout()
        CType(Me.panPictures, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panPictures.SuspendLayout()
        CType(Me.panPicCommands, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panPicCommands.SuspendLayout()
        Me.tabPicCommands.SuspendLayout()
        Me.band5.ClientArea.SuspendLayout()
        Me.band5.SuspendLayout()
        CType(Me.panRequisitiSel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panRequisitiSel.SuspendLayout()
        Me.band3.ClientArea.SuspendLayout()
        Me.band3.SuspendLayout()
        CType(Me.panSRInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panSRInfo.SuspendLayout()
        Me.tabSRInfo.SuspendLayout()
        CType(Me.panSR2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panSR2.SuspendLayout()
        Me.tabSR2.SuspendLayout()
        CType(Me.picSR2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panSR1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panSR1.SuspendLayout()
        Me.tabSR1.SuspendLayout()
        CType(Me.picSR1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.T1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.T1.SuspendLayout()
        CType(Me.P1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.P1.SuspendLayout()
        CType(Me.panPericoli, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panPericoli.Panel1.SuspendLayout()
        Me.panPericoli.Panel2.SuspendLayout()
        Me.panPericoli.SuspendLayout()
        CType(Me.grdPericoliRaccolte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabFiltroPer.SuspendLayout()
        CType(Me.grdPericoliSelezione, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.P2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.P2.SuspendLayout()
        CType(Me.panCartelli, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panCartelli.Panel1.SuspendLayout()
        Me.panCartelli.Panel2.SuspendLayout()
        Me.panCartelli.SuspendLayout()
        CType(Me.grdCartelliRaccolte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdCartelliSelezione, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.P3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.P3.SuspendLayout()
        Me.panRischio.SuspendLayout()
        CType(Me.P4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.P4.SuspendLayout()
        CType(Me.grdImmagini, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabFiltroPic.SuspendLayout()
        CType(Me.P5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.P5.SuspendLayout()
        CType(Me.P0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.P0.SuspendLayout()
        Me.SuspendLayout()
        '
        'lisConds
        '
        Me.lisConds.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lisConds.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lisConds.FormattingEnabled = True
        Me.lisConds.Location = New System.Drawing.Point(0, 0)
        Me.lisConds.Name = "lisConds"
        Me.hlpProv.SetShowHelp(Me.lisConds, True)
        Me.lisConds.Size = New System.Drawing.Size(200, 100)
        Me.lisConds.TabIndex = 5
        '
        'panRequisiti
        '
        Me.panRequisiti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panRequisiti.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.panRequisiti.Location = New System.Drawing.Point(0, 0)
        Me.panRequisiti.Name = "panRequisiti"
        Me.panRequisiti.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'panRequisiti.Panel1
        '
        Me.panRequisiti.Panel1.Controls.Add(Me.grdRequisiti)
        Me.hlpProv.SetShowHelp(Me.panRequisiti.Panel1, True)
        Me.panRequisiti.Panel1MinSize = 50
        '
        'panRequisiti.Panel2
        '
        Me.hlpProv.SetShowHelp(Me.panRequisiti.Panel2, True)
        Me.panRequisiti.Panel2MinSize = 50
        Me.hlpProv.SetShowHelp(Me.panRequisiti, True)
        Me.panRequisiti.Size = New System.Drawing.Size(200, 100)
        Me.panRequisiti.SplitterDistance = 500
        Me.panRequisiti.TabIndex = 3
        '
        'grdRequisiti
        '
        Me.grdRequisiti.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdRequisiti.DataSource = Nothing
        Me.grdRequisiti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdRequisiti.EmptyListMsg = "Errore caricamento requisiti"
        Me.grdRequisiti.FullRowSelect = True
        Me.grdRequisiti.GridLines = True
        Me.grdRequisiti.HideSelection = False
        Me.grdRequisiti.Location = New System.Drawing.Point(0, 0)
        Me.grdRequisiti.MenuLabelColumns = "Colonne"
        Me.grdRequisiti.MenuLabelGroupBy = "Raggruppa per '{0}'"
        Me.grdRequisiti.MenuLabelLockGroupingOn = "Blocca il raggruppamento per '{0}'"
        Me.grdRequisiti.MenuLabelSelectColumns = "Seleziona colonne..."
        Me.grdRequisiti.MenuLabelSortAscending = "Ordine crescente per '{0}'"
        Me.grdRequisiti.MenuLabelSortDescending = "Ordine decrescente per '{0}'"
        Me.grdRequisiti.MenuLabelTurnOffGroups = "Disattiva i gruppi"
        Me.grdRequisiti.MenuLabelUnlockGroupingOn = "Sblocca il raggruppamento per '{0}'"
        Me.grdRequisiti.MenuLabelUnsort = "Nessun ordinamento"
        Me.grdRequisiti.MultiSelect = False
        Me.grdRequisiti.Name = "grdRequisiti"
        Me.grdRequisiti.OwnerDraw = True
        Me.grdRequisiti.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdRequisiti.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.grdRequisiti.ShowCommandMenuOnRightClick = True
        Me.grdRequisiti.ShowGroups = False
        Me.hlpProv.SetShowHelp(Me.grdRequisiti, True)
        Me.grdRequisiti.Size = New System.Drawing.Size(496, 500)
        Me.grdRequisiti.TabIndex = 12
        Me.grdRequisiti.TintSortColumn = True
        Me.grdRequisiti.UseCompatibleStateImageBehavior = False
        Me.grdRequisiti.UseCustomSelectionColors = True
        Me.grdRequisiti.UseFiltering = True
        Me.grdRequisiti.View = System.Windows.Forms.View.Details
        '
        'tabFiltroCar
        '
        Me.tabFiltroCar.AutoSize = False
        Me.tabFiltroCar.FlipButtons = False
        Me.tabFiltroCar.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tabFiltroCar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P0Car, Me.P1Car, Me.P2Car, Me.P3Car, Me.P9Car, Me.buFiltroRaccoltaCartelli})
        Me.tabFiltroCar.Location = New System.Drawing.Point(0, 0)
        Me.tabFiltroCar.Name = "tabFiltroCar"
        Me.tabFiltroCar.RenderStyle = System.Windows.Forms.ToolStripRenderMode.System
        Me.tabFiltroCar.SelectedTab = Me.P0Car
        Me.hlpProv.SetShowHelp(Me.tabFiltroCar, True)
        Me.tabFiltroCar.Size = New System.Drawing.Size(496, 25)
        Me.tabFiltroCar.TabIndex = 10
        Me.tabFiltroCar.Text = "Filtro cartelli"
        Me.tabFiltroCar.UseVisualStyles = True
        '
        'P0Car
        '
        Me.P0Car.Checked = True
        Me.P0Car.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.P0Car.ForeColor = System.Drawing.SystemColors.ControlText
        Me.P0Car.HotTextColor = System.Drawing.SystemColors.ControlText
        Me.P0Car.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.P0Car.IsSelected = True
        Me.P0Car.Margin = New System.Windows.Forms.Padding(0)
        Me.P0Car.Name = "P0Car"
        Me.P0Car.Padding = New System.Windows.Forms.Padding(0)
        Me.P0Car.SelectedFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.P0Car.SelectedTextColor = System.Drawing.SystemColors.ControlText
        Me.P0Car.Size = New System.Drawing.Size(36, 25)
        Me.P0Car.Text = "Tutti"
        Me.P0Car.ToolTipText = "Mostra tutti i cartelli in vigore"
        '
        'P1Car
        '
        Me.P1Car.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.P1Car.ForeColor = System.Drawing.SystemColors.ControlText
        Me.P1Car.HotTextColor = System.Drawing.SystemColors.ControlText
        Me.P1Car.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.P1Car.IsSelected = False
        Me.P1Car.Margin = New System.Windows.Forms.Padding(0)
        Me.P1Car.Name = "P1Car"
        Me.P1Car.Padding = New System.Windows.Forms.Padding(0)
        Me.P1Car.SelectedFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.P1Car.SelectedTextColor = System.Drawing.SystemColors.ControlText
        Me.P1Car.Size = New System.Drawing.Size(54, 25)
        Me.P1Car.Text = "Pericolo"
        Me.P1Car.ToolTipText = "Mostra tutti i cartelli di pericolo in vigore"
        '
        'P2Car
        '
        Me.P2Car.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.P2Car.ForeColor = System.Drawing.SystemColors.ControlText
        Me.P2Car.HotTextColor = System.Drawing.SystemColors.ControlText
        Me.P2Car.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.P2Car.IsSelected = False
        Me.P2Car.Margin = New System.Windows.Forms.Padding(0)
        Me.P2Car.Name = "P2Car"
        Me.P2Car.Padding = New System.Windows.Forms.Padding(0)
        Me.P2Car.SelectedFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.P2Car.SelectedTextColor = System.Drawing.SystemColors.ControlText
        Me.P2Car.Size = New System.Drawing.Size(48, 25)
        Me.P2Car.Text = "Divieto"
        Me.P2Car.ToolTipText = "Mostra tutti i cartelli di divieto in vigore"
        '
        'P3Car
        '
        Me.P3Car.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.P3Car.ForeColor = System.Drawing.SystemColors.ControlText
        Me.P3Car.HotTextColor = System.Drawing.SystemColors.ControlText
        Me.P3Car.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.P3Car.IsSelected = False
        Me.P3Car.Margin = New System.Windows.Forms.Padding(0)
        Me.P3Car.Name = "P3Car"
        Me.P3Car.Padding = New System.Windows.Forms.Padding(0)
        Me.P3Car.SelectedFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.P3Car.SelectedTextColor = System.Drawing.SystemColors.ControlText
        Me.P3Car.Size = New System.Drawing.Size(54, 25)
        Me.P3Car.Text = "Obbligo"
        Me.P3Car.ToolTipText = "Mostra tutti i cartelli di obbligo in vigore"
        '
        'P9Car
        '
        Me.P9Car.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.P9Car.ForeColor = System.Drawing.SystemColors.ControlText
        Me.P9Car.HotTextColor = System.Drawing.SystemColors.ControlText
        Me.P9Car.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.P9Car.IsSelected = False
        Me.P9Car.Margin = New System.Windows.Forms.Padding(0)
        Me.P9Car.Name = "P9Car"
        Me.P9Car.Padding = New System.Windows.Forms.Padding(0)
        Me.P9Car.SelectedFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.P9Car.SelectedTextColor = System.Drawing.SystemColors.ControlText
        Me.P9Car.Size = New System.Drawing.Size(71, 25)
        Me.P9Car.Text = "Altri cartelli"
        Me.P9Car.ToolTipText = "Mostra i cartelli di altro tipo in vigore"
        '
        'buFiltroRaccoltaCartelli
        '
        Me.buFiltroRaccoltaCartelli.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.buFiltroRaccoltaCartelli.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.buFiltroRaccoltaCartelli.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAllRaccolteCartelli, Me.sepFiltroRaccoltaCartelli})
        Me.buFiltroRaccoltaCartelli.Image = CType(resources.GetObject("buFiltroRaccoltaCartelli.Image"), System.Drawing.Image)
        Me.buFiltroRaccoltaCartelli.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buFiltroRaccoltaCartelli.Name = "buFiltroRaccoltaCartelli"
        Me.buFiltroRaccoltaCartelli.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.buFiltroRaccoltaCartelli.Size = New System.Drawing.Size(96, 22)
        Me.buFiltroRaccoltaCartelli.Text = "Raccolta: tutte"
        '
        'mnuAllRaccolteCartelli
        '
        Me.mnuAllRaccolteCartelli.Name = "mnuAllRaccolteCartelli"
        Me.mnuAllRaccolteCartelli.Size = New System.Drawing.Size(159, 22)
        Me.mnuAllRaccolteCartelli.Text = "Tutte le raccolte"
        '
        'sepFiltroRaccoltaCartelli
        '
        Me.sepFiltroRaccoltaCartelli.Name = "sepFiltroRaccoltaCartelli"
        Me.sepFiltroRaccoltaCartelli.Size = New System.Drawing.Size(156, 6)
        '
        'panRischio1
        '
        Me.panRischio1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panRischio1.Location = New System.Drawing.Point(3, 3)
        Me.panRischio1.Name = "panRischio1"
        Me.hlpProv.SetShowHelp(Me.panRischio1, True)
        Me.panRischio1.Size = New System.Drawing.Size(194, 44)
        Me.panRischio1.TabIndex = 3
        Me.panRischio1.TabStop = False
        Me.panRischio1.Text = " Stima del rischio iniziale  "
        '
        'panRischio2
        '
        Me.panRischio2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panRischio2.Location = New System.Drawing.Point(3, 53)
        Me.panRischio2.Name = "panRischio2"
        Me.hlpProv.SetShowHelp(Me.panRischio2, True)
        Me.panRischio2.Size = New System.Drawing.Size(194, 44)
        Me.panRischio2.TabIndex = 4
        Me.panRischio2.TabStop = False
        Me.panRischio2.Text = " Stima del rischio finale "
        '
        'barSelection
        '
        Me.barSelection.ActiveBand = Me.band1
        Me.barSelection.Controls.Add(Me.band1)
        Me.barSelection.Controls.Add(Me.band2)
        Me.barSelection.Controls.Add(Me.band0)
        Me.barSelection.Controls.Add(Me.band4)
        Me.barSelection.Controls.Add(Me.band5)
        Me.barSelection.Controls.Add(Me.band3)
        Me.barSelection.Dock = System.Windows.Forms.DockStyle.Left
        Me.barSelection.LayoutStyle = Guifreaks.NavigationBar.NaviLayoutStyle.OutlookExplorer
        Me.barSelection.Location = New System.Drawing.Point(0, 0)
        Me.barSelection.Name = "barSelection"
        Me.hlpProv.SetShowHelp(Me.barSelection, True)
        Me.barSelection.Size = New System.Drawing.Size(170, 581)
        Me.barSelection.TabIndex = 0
        Me.barSelection.Text = "barSelection"
        Me.barSelection.VisibleLargeButtons = 6
        '
        'band1
        '
        '
        'band1.ClientArea
        '
        Me.band1.ClientArea.Controls.Add(Me.panPericoliSel)
        Me.band1.ClientArea.Controls.Add(Me.panPericoliCommands)
        Me.band1.ClientArea.Location = New System.Drawing.Point(0, 0)
        Me.band1.ClientArea.Name = "ClientArea"
        Me.hlpProv.SetShowHelp(Me.band1.ClientArea, True)
        Me.band1.ClientArea.Size = New System.Drawing.Size(168, 322)
        Me.band1.ClientArea.TabIndex = 0
        Me.band1.LargeImage = My.Resources.Resources.VRband1s24
        Me.band1.LayoutStyle = Guifreaks.NavigationBar.NaviLayoutStyle.OutlookExplorer
        Me.band1.Location = New System.Drawing.Point(1, 27)
        Me.band1.Name = "band1"
        Me.band1.Order = 0
        Me.hlpProv.SetShowHelp(Me.band1, True)
        Me.band1.Size = New System.Drawing.Size(168, 322)
        Me.band1.SmallImage = My.Resources.Resources.VRband1s16
        Me.band1.TabIndex = 3
        Me.band1.Text = "Pericoli"
        '
        'panPericoliSel
        '
        Me.panPericoliSel.Caption = "Pericoli selezionati"
        Me.panPericoliSel.Controls.Add(Me.labPericoli)
        Me.panPericoliSel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panPericoliSel.HeaderContextMenuStrip = Nothing
        Me.hlpProv.SetHelpKeyword(Me.panPericoliSel, "cem4_Base_Documenti_FT_AS_VR_Editor_C2.htm")
        Me.hlpProv.SetHelpNavigator(Me.panPericoliSel, System.Windows.Forms.HelpNavigator.Topic)
        Me.panPericoliSel.LayoutStyle = Guifreaks.NavigationBar.NaviLayoutStyle.OutlookExplorer
        Me.panPericoliSel.Location = New System.Drawing.Point(0, 100)
        Me.panPericoliSel.Name = "panPericoliSel"
        Me.panPericoliSel.Padding = New System.Windows.Forms.Padding(1, 22, 1, 1)
        Me.hlpProv.SetShowHelp(Me.panPericoliSel, True)
        Me.panPericoliSel.Size = New System.Drawing.Size(168, 222)
        Me.panPericoliSel.TabIndex = 1
        Me.panPericoliSel.Text = "Pericoli selezionati"
        '
        'labPericoli
        '
        Me.labPericoli.BackColor = System.Drawing.Color.Transparent
        Me.labPericoli.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labPericoli.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labPericoli.Location = New System.Drawing.Point(1, 22)
        Me.labPericoli.Name = "labPericoli"
        Me.hlpProv.SetShowHelp(Me.labPericoli, True)
        Me.labPericoli.Size = New System.Drawing.Size(166, 199)
        Me.labPericoli.TabIndex = 0
        '
        'panPericoliCommands
        '
        Me.panPericoliCommands.Caption = "Operazioni"
        Me.panPericoliCommands.Controls.Add(Me.tabPericoliCommands)
        Me.panPericoliCommands.Dock = System.Windows.Forms.DockStyle.Top
        Me.panPericoliCommands.ExpandedHeight = 192
        Me.panPericoliCommands.HeaderContextMenuStrip = Nothing
        Me.hlpProv.SetHelpKeyword(Me.panPericoliCommands, "cem4_Base_Documenti_FT_AS_VR_Editor_Pic.htm")
        Me.hlpProv.SetHelpNavigator(Me.panPericoliCommands, System.Windows.Forms.HelpNavigator.Topic)
        Me.panPericoliCommands.LayoutStyle = Guifreaks.NavigationBar.NaviLayoutStyle.OutlookExplorer
        Me.panPericoliCommands.Location = New System.Drawing.Point(0, 0)
        Me.panPericoliCommands.Name = "panPericoliCommands"
        Me.panPericoliCommands.Padding = New System.Windows.Forms.Padding(1, 22, 1, 1)
        Me.hlpProv.SetShowHelp(Me.panPericoliCommands, True)
        Me.panPericoliCommands.Size = New System.Drawing.Size(168, 100)
        Me.panPericoliCommands.TabIndex = 2
        Me.panPericoliCommands.Text = "Operazioni"
        '
        'tabPericoliCommands
        '
        Me.tabPericoliCommands.BackColor = System.Drawing.Color.Transparent
        Me.tabPericoliCommands.ColumnCount = 1
        Me.tabPericoliCommands.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabPericoliCommands.Controls.Add(Me.labSelectPericolo, 0, 0)
        Me.tabPericoliCommands.Controls.Add(Me.labUnSelectPericolo, 0, 1)
        Me.tabPericoliCommands.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabPericoliCommands.Location = New System.Drawing.Point(1, 22)
        Me.tabPericoliCommands.Name = "tabPericoliCommands"
        Me.tabPericoliCommands.RowCount = 3
        Me.tabPericoliCommands.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabPericoliCommands.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabPericoliCommands.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 1.0!))
        Me.hlpProv.SetShowHelp(Me.tabPericoliCommands, True)
        Me.tabPericoliCommands.Size = New System.Drawing.Size(166, 77)
        Me.tabPericoliCommands.TabIndex = 5
        '
        'labSelectPericolo
        '
        Me.labSelectPericolo.AutoSize = True
        Me.labSelectPericolo.BackColor = System.Drawing.Color.Transparent
        Me.labSelectPericolo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labSelectPericolo.Image = My.Resources.Resources.tbrAdds16
        Me.labSelectPericolo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labSelectPericolo.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labSelectPericolo.Location = New System.Drawing.Point(3, 0)
        Me.labSelectPericolo.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labSelectPericolo.Name = "labSelectPericolo"
        Me.labSelectPericolo.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.hlpProv.SetShowHelp(Me.labSelectPericolo, True)
        Me.labSelectPericolo.Size = New System.Drawing.Size(160, 20)
        Me.labSelectPericolo.TabIndex = 0
        Me.labSelectPericolo.TabStop = True
        Me.labSelectPericolo.Text = "Seleziona cartello..."
        Me.labSelectPericolo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labUnSelectPericolo
        '
        Me.labUnSelectPericolo.AutoSize = True
        Me.labUnSelectPericolo.BackColor = System.Drawing.Color.Transparent
        Me.labUnSelectPericolo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labUnSelectPericolo.Image = My.Resources.Resources.tbrDels16
        Me.labUnSelectPericolo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labUnSelectPericolo.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labUnSelectPericolo.Location = New System.Drawing.Point(3, 20)
        Me.labUnSelectPericolo.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labUnSelectPericolo.Name = "labUnSelectPericolo"
        Me.labUnSelectPericolo.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.hlpProv.SetShowHelp(Me.labUnSelectPericolo, True)
        Me.labUnSelectPericolo.Size = New System.Drawing.Size(160, 20)
        Me.labUnSelectPericolo.TabIndex = 1
        Me.labUnSelectPericolo.TabStop = True
        Me.labUnSelectPericolo.Text = "Rimuovi selezionato"
        Me.labUnSelectPericolo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'band2
        '
        '
        'band2.ClientArea
        '
        Me.band2.ClientArea.Controls.Add(Me.panCartelliSel)
        Me.band2.ClientArea.Controls.Add(Me.panCartelliCommands)
        Me.band2.ClientArea.Location = New System.Drawing.Point(0, 0)
        Me.band2.ClientArea.Name = "ClientArea"
        Me.hlpProv.SetShowHelp(Me.band2.ClientArea, True)
        Me.band2.ClientArea.Size = New System.Drawing.Size(168, 322)
        Me.band2.ClientArea.TabIndex = 0
        Me.band2.LargeImage = My.Resources.Resources.VRband2s24
        Me.band2.LayoutStyle = Guifreaks.NavigationBar.NaviLayoutStyle.OutlookExplorer
        Me.band2.Location = New System.Drawing.Point(1, 27)
        Me.band2.Name = "band2"
        Me.band2.Order = 0
        Me.hlpProv.SetShowHelp(Me.band2, True)
        Me.band2.Size = New System.Drawing.Size(168, 322)
        Me.band2.SmallImage = My.Resources.Resources.VRband2s16
        Me.band2.TabIndex = 5
        Me.band2.Text = "Segnaletica"
        '
        'panCartelliSel
        '
        Me.panCartelliSel.Caption = "Cartelli selezionati"
        Me.panCartelliSel.Controls.Add(Me.labCartelli)
        Me.panCartelliSel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panCartelliSel.HeaderContextMenuStrip = Nothing
        Me.hlpProv.SetHelpKeyword(Me.panCartelliSel, "cem4_Base_Documenti_FT_AS_VR_Editor_C6.htm")
        Me.hlpProv.SetHelpNavigator(Me.panCartelliSel, System.Windows.Forms.HelpNavigator.Topic)
        Me.panCartelliSel.LayoutStyle = Guifreaks.NavigationBar.NaviLayoutStyle.OutlookExplorer
        Me.panCartelliSel.Location = New System.Drawing.Point(0, 100)
        Me.panCartelliSel.Name = "panCartelliSel"
        Me.panCartelliSel.Padding = New System.Windows.Forms.Padding(1, 22, 1, 1)
        Me.hlpProv.SetShowHelp(Me.panCartelliSel, True)
        Me.panCartelliSel.Size = New System.Drawing.Size(168, 222)
        Me.panCartelliSel.TabIndex = 0
        Me.panCartelliSel.Text = "Cartelli selezionati"
        '
        'labCartelli
        '
        Me.labCartelli.BackColor = System.Drawing.Color.Transparent
        Me.labCartelli.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labCartelli.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labCartelli.Location = New System.Drawing.Point(1, 22)
        Me.labCartelli.Name = "labCartelli"
        Me.hlpProv.SetShowHelp(Me.labCartelli, True)
        Me.labCartelli.Size = New System.Drawing.Size(166, 199)
        Me.labCartelli.TabIndex = 1
        '
        'panCartelliCommands
        '
        Me.panCartelliCommands.Caption = "Operazioni"
        Me.panCartelliCommands.Controls.Add(Me.tabCartelliCommands)
        Me.panCartelliCommands.Dock = System.Windows.Forms.DockStyle.Top
        Me.panCartelliCommands.ExpandedHeight = 192
        Me.panCartelliCommands.HeaderContextMenuStrip = Nothing
        Me.hlpProv.SetHelpKeyword(Me.panCartelliCommands, "cem4_Base_Documenti_FT_AS_VR_Editor_Pic.htm")
        Me.hlpProv.SetHelpNavigator(Me.panCartelliCommands, System.Windows.Forms.HelpNavigator.Topic)
        Me.panCartelliCommands.LayoutStyle = Guifreaks.NavigationBar.NaviLayoutStyle.OutlookExplorer
        Me.panCartelliCommands.Location = New System.Drawing.Point(0, 0)
        Me.panCartelliCommands.Name = "panCartelliCommands"
        Me.panCartelliCommands.Padding = New System.Windows.Forms.Padding(1, 22, 1, 1)
        Me.hlpProv.SetShowHelp(Me.panCartelliCommands, True)
        Me.panCartelliCommands.Size = New System.Drawing.Size(168, 100)
        Me.panCartelliCommands.TabIndex = 1
        Me.panCartelliCommands.Text = "Operazioni"
        '
        'tabCartelliCommands
        '
        Me.tabCartelliCommands.BackColor = System.Drawing.Color.Transparent
        Me.tabCartelliCommands.ColumnCount = 1
        Me.tabCartelliCommands.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabCartelliCommands.Controls.Add(Me.labSelectCartello, 0, 0)
        Me.tabCartelliCommands.Controls.Add(Me.labUnSelectCartello, 0, 1)
        Me.tabCartelliCommands.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabCartelliCommands.Location = New System.Drawing.Point(1, 22)
        Me.tabCartelliCommands.Name = "tabCartelliCommands"
        Me.tabCartelliCommands.RowCount = 3
        Me.tabCartelliCommands.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabCartelliCommands.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabCartelliCommands.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 1.0!))
        Me.hlpProv.SetShowHelp(Me.tabCartelliCommands, True)
        Me.tabCartelliCommands.Size = New System.Drawing.Size(166, 77)
        Me.tabCartelliCommands.TabIndex = 5
        '
        'labSelectCartello
        '
        Me.labSelectCartello.AutoSize = True
        Me.labSelectCartello.BackColor = System.Drawing.Color.Transparent
        Me.labSelectCartello.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labSelectCartello.Image = My.Resources.Resources.tbrAdds16
        Me.labSelectCartello.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labSelectCartello.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labSelectCartello.Location = New System.Drawing.Point(3, 0)
        Me.labSelectCartello.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labSelectCartello.Name = "labSelectCartello"
        Me.labSelectCartello.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.hlpProv.SetShowHelp(Me.labSelectCartello, True)
        Me.labSelectCartello.Size = New System.Drawing.Size(160, 20)
        Me.labSelectCartello.TabIndex = 0
        Me.labSelectCartello.TabStop = True
        Me.labSelectCartello.Text = "Seleziona cartello..."
        Me.labSelectCartello.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labUnSelectCartello
        '
        Me.labUnSelectCartello.AutoSize = True
        Me.labUnSelectCartello.BackColor = System.Drawing.Color.Transparent
        Me.labUnSelectCartello.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labUnSelectCartello.Image = My.Resources.Resources.tbrDels16
        Me.labUnSelectCartello.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labUnSelectCartello.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labUnSelectCartello.Location = New System.Drawing.Point(3, 20)
        Me.labUnSelectCartello.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labUnSelectCartello.Name = "labUnSelectCartello"
        Me.labUnSelectCartello.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.hlpProv.SetShowHelp(Me.labUnSelectCartello, True)
        Me.labUnSelectCartello.Size = New System.Drawing.Size(160, 20)
        Me.labUnSelectCartello.TabIndex = 1
        Me.labUnSelectCartello.TabStop = True
        Me.labUnSelectCartello.Text = "Rimuovi selezionato"
        Me.labUnSelectCartello.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'band0
        '
        '
        'band0.ClientArea
        '
        Me.band0.ClientArea.Controls.Add(Me.panCondOp)
        Me.band0.ClientArea.Location = New System.Drawing.Point(0, 0)
        Me.band0.ClientArea.Name = "ClientArea"
        Me.band0.ClientArea.Size = New System.Drawing.Size(168, 322)
        Me.band0.ClientArea.TabIndex = 0
        Me.band0.LargeImage = My.Resources.Resources.VRBand0s24
        Me.band0.LayoutStyle = Guifreaks.NavigationBar.NaviLayoutStyle.OutlookExplorer
        Me.band0.Location = New System.Drawing.Point(1, 27)
        Me.band0.Name = "band0"
        Me.band0.Order = 0
        Me.band0.Size = New System.Drawing.Size(168, 322)
        Me.band0.SmallImage = My.Resources.Resources.VRBand0s16
        Me.band0.TabIndex = 21
        Me.band0.Text = "Condizioni operative"
        '
        'panCondOp
        '
        Me.panCondOp.Caption = "Condizione operativa"
        Me.panCondOp.Controls.Add(Me.tabCondOp)
        Me.panCondOp.Dock = System.Windows.Forms.DockStyle.Top
        Me.panCondOp.ExpandedHeight = 118
        Me.panCondOp.HeaderContextMenuStrip = Nothing
        Me.hlpProv.SetHelpKeyword(Me.panCondOp, "cem4_Base_Documenti_FT_AS_VR_Editor_C1.htm")
        Me.hlpProv.SetHelpNavigator(Me.panCondOp, System.Windows.Forms.HelpNavigator.Topic)
        Me.panCondOp.LayoutStyle = Guifreaks.NavigationBar.NaviLayoutStyle.OutlookExplorer
        Me.panCondOp.Location = New System.Drawing.Point(0, 0)
        Me.panCondOp.Name = "panCondOp"
        Me.panCondOp.Padding = New System.Windows.Forms.Padding(1, 22, 1, 1)
        Me.hlpProv.SetShowHelp(Me.panCondOp, True)
        Me.panCondOp.Size = New System.Drawing.Size(168, 118)
        Me.panCondOp.TabIndex = 1
        Me.panCondOp.Text = "Condizione operativa"
        '
        'tabCondOp
        '
        Me.tabCondOp.BackColor = System.Drawing.Color.Transparent
        Me.tabCondOp.ColumnCount = 1
        Me.tabCondOp.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabCondOp.Controls.Add(Me.labEditConds, 0, 0)
        Me.tabCondOp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabCondOp.Location = New System.Drawing.Point(1, 22)
        Me.tabCondOp.Name = "tabCondOp"
        Me.tabCondOp.RowCount = 2
        Me.tabCondOp.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabCondOp.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabCondOp.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tabCondOp.Size = New System.Drawing.Size(166, 95)
        Me.tabCondOp.TabIndex = 6
        '
        'labEditConds
        '
        Me.labEditConds.AutoSize = True
        Me.labEditConds.BackColor = System.Drawing.Color.Transparent
        Me.labEditConds.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labEditConds.Image = My.Resources.Resources.tbrPros16
        Me.labEditConds.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labEditConds.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labEditConds.Location = New System.Drawing.Point(3, 0)
        Me.labEditConds.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labEditConds.Name = "labEditConds"
        Me.labEditConds.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.hlpProv.SetShowHelp(Me.labEditConds, True)
        Me.labEditConds.Size = New System.Drawing.Size(160, 20)
        Me.labEditConds.TabIndex = 4
        Me.labEditConds.TabStop = True
        Me.labEditConds.Text = "Modifica condizioni... "
        Me.labEditConds.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'band4
        '
        '
        'band4.ClientArea
        '
        Me.band4.ClientArea.Controls.Add(Me.panPictures)
        Me.band4.ClientArea.Controls.Add(Me.panPicCommands)
        Me.band4.ClientArea.Location = New System.Drawing.Point(0, 0)
        Me.band4.ClientArea.Name = "ClientArea"
        Me.hlpProv.SetShowHelp(Me.band4.ClientArea, True)
        Me.band4.ClientArea.Size = New System.Drawing.Size(168, 322)
        Me.band4.ClientArea.TabIndex = 0
        Me.band4.LargeImage = My.Resources.Resources.VRband4s24
        Me.band4.LayoutStyle = Guifreaks.NavigationBar.NaviLayoutStyle.OutlookExplorer
        Me.band4.Location = New System.Drawing.Point(1, 27)
        Me.band4.Name = "band4"
        Me.band4.Order = 0
        Me.hlpProv.SetShowHelp(Me.band4, True)
        Me.band4.Size = New System.Drawing.Size(168, 322)
        Me.band4.SmallImage = My.Resources.Resources.VRband4s16
        Me.band4.TabIndex = 9
        Me.band4.Text = "Gestione immagini"
        '
        'panPictures
        '
        Me.panPictures.Caption = "Immagini presenti"
        Me.panPictures.Controls.Add(Me.labAllegati)
        Me.panPictures.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panPictures.HeaderContextMenuStrip = Nothing
        Me.hlpProv.SetHelpKeyword(Me.panPictures, "cem4_Base_Documenti_FT_AS_VR_Editor_Pic.htm")
        Me.hlpProv.SetHelpNavigator(Me.panPictures, System.Windows.Forms.HelpNavigator.Topic)
        Me.panPictures.LayoutStyle = Guifreaks.NavigationBar.NaviLayoutStyle.OutlookExplorer
        Me.panPictures.Location = New System.Drawing.Point(0, 192)
        Me.panPictures.Name = "panPictures"
        Me.panPictures.Padding = New System.Windows.Forms.Padding(1, 22, 1, 1)
        Me.hlpProv.SetShowHelp(Me.panPictures, True)
        Me.panPictures.Size = New System.Drawing.Size(168, 130)
        Me.panPictures.TabIndex = 0
        Me.panPictures.Text = "Immagini presenti"
        '
        'labAllegati
        '
        Me.labAllegati.BackColor = System.Drawing.Color.Transparent
        Me.labAllegati.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labAllegati.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labAllegati.Location = New System.Drawing.Point(1, 22)
        Me.labAllegati.Name = "labAllegati"
        Me.hlpProv.SetShowHelp(Me.labAllegati, True)
        Me.labAllegati.Size = New System.Drawing.Size(166, 107)
        Me.labAllegati.TabIndex = 1
        '
        'panPicCommands
        '
        Me.panPicCommands.Caption = "Operazioni"
        Me.panPicCommands.Controls.Add(Me.tabPicCommands)
        Me.panPicCommands.Dock = System.Windows.Forms.DockStyle.Top
        Me.panPicCommands.ExpandedHeight = 192
        Me.panPicCommands.HeaderContextMenuStrip = Nothing
        Me.hlpProv.SetHelpKeyword(Me.panPicCommands, "cem4_Base_Documenti_FT_AS_VR_Editor_Pic.htm")
        Me.hlpProv.SetHelpNavigator(Me.panPicCommands, System.Windows.Forms.HelpNavigator.Topic)
        Me.panPicCommands.LayoutStyle = Guifreaks.NavigationBar.NaviLayoutStyle.OutlookExplorer
        Me.panPicCommands.Location = New System.Drawing.Point(0, 0)
        Me.panPicCommands.Name = "panPicCommands"
        Me.panPicCommands.Padding = New System.Windows.Forms.Padding(1, 22, 1, 1)
        Me.hlpProv.SetShowHelp(Me.panPicCommands, True)
        Me.panPicCommands.Size = New System.Drawing.Size(168, 192)
        Me.panPicCommands.TabIndex = 0
        Me.panPicCommands.Text = "Operazioni"
        '
        'tabPicCommands
        '
        Me.tabPicCommands.BackColor = System.Drawing.Color.Transparent
        Me.tabPicCommands.ColumnCount = 1
        Me.tabPicCommands.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabPicCommands.Controls.Add(Me.labAddPicture, 0, 0)
        Me.tabPicCommands.Controls.Add(Me.labSaveAllPictures, 0, 4)
        Me.tabPicCommands.Controls.Add(Me.labProPicture, 0, 1)
        Me.tabPicCommands.Controls.Add(Me.labSavePicture, 0, 3)
        Me.tabPicCommands.Controls.Add(Me.labDelPicture, 0, 2)
        Me.tabPicCommands.Controls.Add(Me.cheDisablePicture, 0, 5)
        Me.tabPicCommands.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabPicCommands.Location = New System.Drawing.Point(1, 22)
        Me.tabPicCommands.Name = "tabPicCommands"
        Me.tabPicCommands.RowCount = 6
        Me.tabPicCommands.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabPicCommands.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabPicCommands.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabPicCommands.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabPicCommands.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabPicCommands.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.hlpProv.SetShowHelp(Me.tabPicCommands, True)
        Me.tabPicCommands.Size = New System.Drawing.Size(166, 169)
        Me.tabPicCommands.TabIndex = 5
        '
        'labAddPicture
        '
        Me.labAddPicture.AutoSize = True
        Me.labAddPicture.BackColor = System.Drawing.Color.Transparent
        Me.labAddPicture.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labAddPicture.Image = My.Resources.Resources.tbrAdds16
        Me.labAddPicture.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labAddPicture.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labAddPicture.Location = New System.Drawing.Point(3, 0)
        Me.labAddPicture.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labAddPicture.Name = "labAddPicture"
        Me.labAddPicture.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.hlpProv.SetShowHelp(Me.labAddPicture, True)
        Me.labAddPicture.Size = New System.Drawing.Size(160, 20)
        Me.labAddPicture.TabIndex = 0
        Me.labAddPicture.TabStop = True
        Me.labAddPicture.Text = "Aggiungi immagine..."
        Me.labAddPicture.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labSaveAllPictures
        '
        Me.labSaveAllPictures.AutoSize = True
        Me.labSaveAllPictures.BackColor = System.Drawing.Color.Transparent
        Me.labSaveAllPictures.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labSaveAllPictures.Image = My.Resources.Resources.tbrDownloads16
        Me.labSaveAllPictures.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labSaveAllPictures.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labSaveAllPictures.Location = New System.Drawing.Point(3, 80)
        Me.labSaveAllPictures.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labSaveAllPictures.Name = "labSaveAllPictures"
        Me.labSaveAllPictures.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.hlpProv.SetShowHelp(Me.labSaveAllPictures, True)
        Me.labSaveAllPictures.Size = New System.Drawing.Size(160, 20)
        Me.labSaveAllPictures.TabIndex = 4
        Me.labSaveAllPictures.TabStop = True
        Me.labSaveAllPictures.Text = "Scarica tutte le immagini"
        Me.labSaveAllPictures.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labProPicture
        '
        Me.labProPicture.AutoSize = True
        Me.labProPicture.BackColor = System.Drawing.Color.Transparent
        Me.labProPicture.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labProPicture.Image = My.Resources.Resources.tbrPros16
        Me.labProPicture.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labProPicture.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labProPicture.Location = New System.Drawing.Point(3, 20)
        Me.labProPicture.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labProPicture.Name = "labProPicture"
        Me.labProPicture.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.hlpProv.SetShowHelp(Me.labProPicture, True)
        Me.labProPicture.Size = New System.Drawing.Size(160, 20)
        Me.labProPicture.TabIndex = 2
        Me.labProPicture.TabStop = True
        Me.labProPicture.Text = "Modifica didascalia..."
        Me.labProPicture.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labSavePicture
        '
        Me.labSavePicture.AutoSize = True
        Me.labSavePicture.BackColor = System.Drawing.Color.Transparent
        Me.labSavePicture.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labSavePicture.Image = My.Resources.Resources.tbrSaves16
        Me.labSavePicture.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labSavePicture.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labSavePicture.Location = New System.Drawing.Point(3, 60)
        Me.labSavePicture.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labSavePicture.Name = "labSavePicture"
        Me.labSavePicture.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.hlpProv.SetShowHelp(Me.labSavePicture, True)
        Me.labSavePicture.Size = New System.Drawing.Size(160, 20)
        Me.labSavePicture.TabIndex = 3
        Me.labSavePicture.TabStop = True
        Me.labSavePicture.Text = "Salva immagine..."
        Me.labSavePicture.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labDelPicture
        '
        Me.labDelPicture.AutoSize = True
        Me.labDelPicture.BackColor = System.Drawing.Color.Transparent
        Me.labDelPicture.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labDelPicture.Image = My.Resources.Resources.tbrDels16
        Me.labDelPicture.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labDelPicture.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labDelPicture.Location = New System.Drawing.Point(3, 40)
        Me.labDelPicture.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labDelPicture.Name = "labDelPicture"
        Me.labDelPicture.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.hlpProv.SetShowHelp(Me.labDelPicture, True)
        Me.labDelPicture.Size = New System.Drawing.Size(160, 20)
        Me.labDelPicture.TabIndex = 1
        Me.labDelPicture.TabStop = True
        Me.labDelPicture.Text = "Elimina selezionata"
        Me.labDelPicture.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cheDisablePicture
        '
        Me.cheDisablePicture.AutoSize = True
        Me.cheDisablePicture.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cheDisablePicture.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cheDisablePicture.Location = New System.Drawing.Point(3, 103)
        Me.cheDisablePicture.Name = "cheDisablePicture"
        Me.hlpProv.SetShowHelp(Me.cheDisablePicture, True)
        Me.cheDisablePicture.Size = New System.Drawing.Size(160, 63)
        Me.cheDisablePicture.TabIndex = 5
        Me.cheDisablePicture.Text = "Non stampare la sezione ""Immagini allegate"" dei report"
        Me.cheDisablePicture.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.cheDisablePicture.UseVisualStyleBackColor = True
        '
        'band5
        '
        '
        'band5.ClientArea
        '
        Me.band5.ClientArea.Controls.Add(Me.panRequisitiSel)
        Me.band5.ClientArea.Location = New System.Drawing.Point(0, 0)
        Me.band5.ClientArea.Name = "ClientArea"
        Me.hlpProv.SetShowHelp(Me.band5.ClientArea, True)
        Me.band5.ClientArea.Size = New System.Drawing.Size(168, 322)
        Me.band5.ClientArea.TabIndex = 0
        Me.band5.LargeImage = My.Resources.Resources.VRband5s24
        Me.band5.LayoutStyle = Guifreaks.NavigationBar.NaviLayoutStyle.OutlookExplorer
        Me.band5.Location = New System.Drawing.Point(1, 27)
        Me.band5.Name = "band5"
        Me.band5.Order = 0
        Me.hlpProv.SetShowHelp(Me.band5, True)
        Me.band5.Size = New System.Drawing.Size(168, 322)
        Me.band5.SmallImage = My.Resources.Resources.VRband5s16
        Me.band5.TabIndex = 15
        Me.band5.Text = "Selezione RESS"
        '
        'panRequisitiSel
        '
        Me.panRequisitiSel.Caption = "RESS selezionati"
        Me.panRequisitiSel.Controls.Add(Me.labRequisiti)
        Me.panRequisitiSel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panRequisitiSel.HeaderContextMenuStrip = Nothing
        Me.hlpProv.SetHelpKeyword(Me.panRequisitiSel, "cem4_Base_Documenti_FT_AS_VR_Editor_C6.htm")
        Me.hlpProv.SetHelpNavigator(Me.panRequisitiSel, System.Windows.Forms.HelpNavigator.Topic)
        Me.panRequisitiSel.LayoutStyle = Guifreaks.NavigationBar.NaviLayoutStyle.OutlookExplorer
        Me.panRequisitiSel.Location = New System.Drawing.Point(0, 0)
        Me.panRequisitiSel.Name = "panRequisitiSel"
        Me.panRequisitiSel.Padding = New System.Windows.Forms.Padding(1, 22, 1, 1)
        Me.hlpProv.SetShowHelp(Me.panRequisitiSel, True)
        Me.panRequisitiSel.Size = New System.Drawing.Size(168, 322)
        Me.panRequisitiSel.TabIndex = 1
        Me.panRequisitiSel.Text = "RESS selezionati"
        '
        'labRequisiti
        '
        Me.labRequisiti.BackColor = System.Drawing.Color.Transparent
        Me.labRequisiti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labRequisiti.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labRequisiti.Location = New System.Drawing.Point(1, 22)
        Me.labRequisiti.Name = "labRequisiti"
        Me.hlpProv.SetShowHelp(Me.labRequisiti, True)
        Me.labRequisiti.Size = New System.Drawing.Size(166, 299)
        Me.labRequisiti.TabIndex = 1
        '
        'band3
        '
        '
        'band3.ClientArea
        '
        Me.band3.ClientArea.Controls.Add(Me.panSRInfo)
        Me.band3.ClientArea.Controls.Add(Me.panSR2)
        Me.band3.ClientArea.Controls.Add(Me.panSR1)
        Me.band3.ClientArea.Location = New System.Drawing.Point(0, 0)
        Me.band3.ClientArea.Name = "ClientArea"
        Me.hlpProv.SetShowHelp(Me.band3.ClientArea, True)
        Me.band3.ClientArea.Size = New System.Drawing.Size(168, 322)
        Me.band3.ClientArea.TabIndex = 0
        Me.band3.LargeImage = My.Resources.Resources.VRband3s24
        Me.band3.LayoutStyle = Guifreaks.NavigationBar.NaviLayoutStyle.OutlookExplorer
        Me.band3.Location = New System.Drawing.Point(1, 27)
        Me.band3.Name = "band3"
        Me.band3.Order = 0
        Me.hlpProv.SetShowHelp(Me.band3, True)
        Me.band3.Size = New System.Drawing.Size(168, 322)
        Me.band3.SmallImage = My.Resources.Resources.VRband3s16
        Me.band3.TabIndex = 7
        Me.band3.Text = "Stima del rischio"
        '
        'panSRInfo
        '
        Me.panSRInfo.Caption = "Avvertenza"
        Me.panSRInfo.Controls.Add(Me.tabSRInfo)
        Me.panSRInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panSRInfo.Expanded = False
        Me.panSRInfo.HeaderContextMenuStrip = Nothing
        Me.hlpProv.SetHelpKeyword(Me.panSRInfo, "cem4_Base_Documenti_FT_AS_VR_Editor_C7.htm")
        Me.hlpProv.SetHelpNavigator(Me.panSRInfo, System.Windows.Forms.HelpNavigator.Topic)
        Me.panSRInfo.LayoutStyle = Guifreaks.NavigationBar.NaviLayoutStyle.OutlookExplorer
        Me.panSRInfo.Location = New System.Drawing.Point(0, 118)
        Me.panSRInfo.Name = "panSRInfo"
        Me.panSRInfo.Padding = New System.Windows.Forms.Padding(1, 22, 1, 1)
        Me.hlpProv.SetShowHelp(Me.panSRInfo, True)
        Me.panSRInfo.Size = New System.Drawing.Size(168, 204)
        Me.panSRInfo.TabIndex = 3
        Me.panSRInfo.Text = "Avvertenza"
        '
        'tabSRInfo
        '
        Me.tabSRInfo.BackColor = System.Drawing.Color.Transparent
        Me.tabSRInfo.ColumnCount = 1
        Me.tabSRInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabSRInfo.Controls.Add(Me.labInfo, 0, 0)
        Me.tabSRInfo.Controls.Add(Me.labConverti, 0, 1)
        Me.tabSRInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabSRInfo.Location = New System.Drawing.Point(1, 22)
        Me.tabSRInfo.Name = "tabSRInfo"
        Me.tabSRInfo.RowCount = 3
        Me.tabSRInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabSRInfo.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tabSRInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 1.0!))
        Me.tabSRInfo.Size = New System.Drawing.Size(166, 181)
        Me.tabSRInfo.TabIndex = 8
        '
        'labInfo
        '
        Me.labInfo.BackColor = System.Drawing.Color.Transparent
        Me.labInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.hlpProv.SetHelpKeyword(Me.labInfo, "cem4_Base_Documenti_FT_AS_VR_Editor_C7_ISO.htm")
        Me.hlpProv.SetHelpNavigator(Me.labInfo, System.Windows.Forms.HelpNavigator.Topic)
        Me.labInfo.Image = My.Resources.Resources.infos16
        Me.labInfo.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.labInfo.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labInfo.LinkArea = New System.Windows.Forms.LinkArea(129, 15)
        Me.labInfo.Location = New System.Drawing.Point(0, 0)
        Me.labInfo.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.labInfo.Name = "labInfo"
        Me.labInfo.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.hlpProv.SetShowHelp(Me.labInfo, True)
        Me.labInfo.Size = New System.Drawing.Size(163, 160)
        Me.labInfo.TabIndex = 6
        Me.labInfo.TabStop = True
        Me.labInfo.Text = "Le stime del rischio sono state calcolate col vecchio metodo semplificato; vuoi e" & _
    "ffettuare la conversione al nuovo metodo ibrido ISO 14121-2 A.7?"
        Me.labInfo.UseCompatibleTextRendering = True
        '
        'labConverti
        '
        Me.labConverti.BackColor = System.Drawing.Color.Transparent
        Me.labConverti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labConverti.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labConverti.Location = New System.Drawing.Point(3, 160)
        Me.labConverti.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labConverti.Name = "labConverti"
        Me.labConverti.Padding = New System.Windows.Forms.Padding(16, 0, 0, 0)
        Me.hlpProv.SetShowHelp(Me.labConverti, True)
        Me.labConverti.Size = New System.Drawing.Size(160, 20)
        Me.labConverti.TabIndex = 7
        Me.labConverti.TabStop = True
        Me.labConverti.Text = "Converti stime"
        Me.labConverti.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'panSR2
        '
        Me.panSR2.Caption = "Finale"
        Me.panSR2.Controls.Add(Me.tabSR2)
        Me.panSR2.Dock = System.Windows.Forms.DockStyle.Top
        Me.panSR2.ExpandedHeight = 58
        Me.panSR2.HeaderContextMenuStrip = Nothing
        Me.hlpProv.SetHelpKeyword(Me.panSR2, "cem4_Base_Documenti_FT_AS_VR_Editor_C7.htm")
        Me.hlpProv.SetHelpNavigator(Me.panSR2, System.Windows.Forms.HelpNavigator.Topic)
        Me.panSR2.LayoutStyle = Guifreaks.NavigationBar.NaviLayoutStyle.OutlookExplorer
        Me.panSR2.Location = New System.Drawing.Point(0, 60)
        Me.panSR2.Name = "panSR2"
        Me.panSR2.Padding = New System.Windows.Forms.Padding(1, 22, 1, 1)
        Me.hlpProv.SetShowHelp(Me.panSR2, True)
        Me.panSR2.Size = New System.Drawing.Size(168, 58)
        Me.panSR2.TabIndex = 2
        Me.panSR2.Text = "Finale/residuo"
        '
        'tabSR2
        '
        Me.tabSR2.BackColor = System.Drawing.Color.Transparent
        Me.tabSR2.ColumnCount = 2
        Me.tabSR2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.tabSR2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabSR2.Controls.Add(Me.labSR2, 1, 0)
        Me.tabSR2.Controls.Add(Me.picSR2, 0, 0)
        Me.tabSR2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabSR2.Location = New System.Drawing.Point(1, 22)
        Me.tabSR2.Name = "tabSR2"
        Me.tabSR2.RowCount = 2
        Me.tabSR2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabSR2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 1.0!))
        Me.tabSR2.Size = New System.Drawing.Size(166, 35)
        Me.tabSR2.TabIndex = 5
        '
        'labSR2
        '
        Me.labSR2.BackColor = System.Drawing.Color.Transparent
        Me.labSR2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labSR2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.labSR2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labSR2.Location = New System.Drawing.Point(35, 0)
        Me.labSR2.Name = "labSR2"
        Me.hlpProv.SetShowHelp(Me.labSR2, True)
        Me.labSR2.Size = New System.Drawing.Size(128, 34)
        Me.labSR2.TabIndex = 3
        Me.labSR2.Text = "Non definito"
        Me.labSR2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'picSR2
        '
        Me.picSR2.BackColor = System.Drawing.Color.Transparent
        Me.picSR2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picSR2.Image = My.Resources.Resources.StatoZZZs24
        Me.picSR2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.picSR2.Location = New System.Drawing.Point(0, 0)
        Me.picSR2.Margin = New System.Windows.Forms.Padding(0)
        Me.picSR2.Name = "picSR2"
        Me.hlpProv.SetShowHelp(Me.picSR2, True)
        Me.picSR2.Size = New System.Drawing.Size(32, 34)
        Me.picSR2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picSR2.TabIndex = 4
        Me.picSR2.TabStop = False
        '
        'panSR1
        '
        Me.panSR1.Caption = "Iniziale"
        Me.panSR1.Controls.Add(Me.tabSR1)
        Me.panSR1.Dock = System.Windows.Forms.DockStyle.Top
        Me.panSR1.ExpandedHeight = 60
        Me.panSR1.HeaderContextMenuStrip = Nothing
        Me.hlpProv.SetHelpKeyword(Me.panSR1, "cem4_Base_Documenti_FT_AS_VR_Editor_C7.htm")
        Me.hlpProv.SetHelpNavigator(Me.panSR1, System.Windows.Forms.HelpNavigator.Topic)
        Me.panSR1.LayoutStyle = Guifreaks.NavigationBar.NaviLayoutStyle.OutlookExplorer
        Me.panSR1.Location = New System.Drawing.Point(0, 0)
        Me.panSR1.Name = "panSR1"
        Me.panSR1.Padding = New System.Windows.Forms.Padding(1, 22, 1, 1)
        Me.hlpProv.SetShowHelp(Me.panSR1, True)
        Me.panSR1.Size = New System.Drawing.Size(168, 60)
        Me.panSR1.TabIndex = 1
        Me.panSR1.Text = "Iniziale"
        '
        'tabSR1
        '
        Me.tabSR1.BackColor = System.Drawing.Color.Transparent
        Me.tabSR1.ColumnCount = 2
        Me.tabSR1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
        Me.tabSR1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabSR1.Controls.Add(Me.picSR1, 0, 0)
        Me.tabSR1.Controls.Add(Me.labSR1, 1, 0)
        Me.tabSR1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabSR1.Location = New System.Drawing.Point(1, 22)
        Me.tabSR1.Name = "tabSR1"
        Me.tabSR1.RowCount = 2
        Me.tabSR1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tabSR1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 1.0!))
        Me.tabSR1.Size = New System.Drawing.Size(166, 37)
        Me.tabSR1.TabIndex = 3
        '
        'picSR1
        '
        Me.picSR1.BackColor = System.Drawing.Color.Transparent
        Me.picSR1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picSR1.Image = My.Resources.Resources.StatoZZZs24
        Me.picSR1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.picSR1.Location = New System.Drawing.Point(0, 0)
        Me.picSR1.Margin = New System.Windows.Forms.Padding(0)
        Me.picSR1.Name = "picSR1"
        Me.hlpProv.SetShowHelp(Me.picSR1, True)
        Me.picSR1.Size = New System.Drawing.Size(32, 36)
        Me.picSR1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picSR1.TabIndex = 2
        Me.picSR1.TabStop = False
        '
        'labSR1
        '
        Me.labSR1.BackColor = System.Drawing.Color.Transparent
        Me.labSR1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labSR1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.labSR1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labSR1.Location = New System.Drawing.Point(35, 0)
        Me.labSR1.Name = "labSR1"
        Me.hlpProv.SetShowHelp(Me.labSR1, True)
        Me.labSR1.Size = New System.Drawing.Size(128, 36)
        Me.labSR1.TabIndex = 1
        Me.labSR1.Text = "Non definito"
        Me.labSR1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'T1
        '
        Me.T1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.hlpProv.SetHelpKeyword(Me.T1, "cem4_Base_Documenti_FT_AS_VR_Editor.htm")
        Me.hlpProv.SetHelpNavigator(Me.T1, System.Windows.Forms.HelpNavigator.Topic)
        Me.T1.ImageList = Nothing
        Me.T1.Indent = 19
        Me.T1.Location = New System.Drawing.Point(170, 0)
        Me.T1.Name = "T1"
        Me.T1.PaneHeaderBeginColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.T1.PaneHeaderEndColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.T1.SelectedImageIndex = -1
        Me.hlpProv.SetShowHelp(Me.T1, True)
        Me.T1.ShowLines = True
        Me.T1.ShowPlusMinus = True
        Me.T1.ShowRootLines = True
        Me.T1.ShowTreeView = True
        Me.T1.Size = New System.Drawing.Size(614, 581)
        Me.T1.SplitterColor = System.Drawing.SystemColors.AppWorkspace
        Me.T1.SplitterLeft = 114
        Me.T1.TabIndex = 3
        Me.T1.PaneNodes.Add(Me.P1, 0, -1, -1)
        Me.T1.PaneNodes.Add(Me.P2, 1, -1, -1)
        Me.T1.PaneNodes.Add(Me.P3, 2, -1, -1)
        Me.T1.PaneNodes.Add(Me.P4, 3, -1, -1)
        Me.T1.PaneNodes.Add(Me.P5, 4, -1, -1)
        Me.T1.PaneNodes.Add(Me.P0, 5, -1, -1)
        '
        'P1
        '
        Me.P1.ActiveControl = Nothing
        Me.P1.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.P1.BorderStyle = Jallavik.Framework.UI.BorderStyles.None
        Me.P1.CaptionBeginColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.P1.CaptionEndColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.P1.CaptionFont = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Bold)
        Me.P1.CaptionGradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.P1.CaptionHeight = 26
        Me.P1.CaptionPosition = Jallavik.Framework.UI.CaptionPositions.Left
        Me.P1.CaptionText = "Seleziona i pericoli dalla lista"
        Me.P1.CaptionVisible = True
        Me.P1.Controls.Add(Me.panPericoli)
        Me.P1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.P1.GradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.P1.GradientEnd = System.Drawing.SystemColors.Window
        Me.P1.GradientStart = System.Drawing.SystemColors.Window
        Me.hlpProv.SetHelpKeyword(Me.P1, "cem4_Base_Documenti_FT_AS_VR_Editor_C2.htm")
        Me.hlpProv.SetHelpNavigator(Me.P1, System.Windows.Forms.HelpNavigator.Topic)
        Me.P1.ImageIndex = -1
        Me.P1.Name = "P1"
        Me.P1.PanelIcon = CType(resources.GetObject("P1.PanelIcon"), System.Drawing.Icon)?.ToBitmap()
        Me.P1.PanelIconVisible = False
        Me.P1.SelectedImageIndex = -1
        Me.hlpProv.SetShowHelp(Me.P1, True)
        Me.P1.Text = "Seleziona i pericoli dalla lista"
        Me.P1.TextAntialias = True
        '
        'panPericoli
        '
        Me.panPericoli.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panPericoli.Location = New System.Drawing.Point(0, 0)
        Me.panPericoli.Name = "panPericoli"
        Me.panPericoli.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'panPericoli.Panel1
        '
        Me.panPericoli.Panel1.Controls.Add(Me.grdPericoliRaccolte)
        Me.panPericoli.Panel1.Controls.Add(Me.tabFiltroPer)
        '
        'panPericoli.Panel2
        '
        Me.panPericoli.Panel2.Controls.Add(Me.grdPericoliSelezione)
        Me.panPericoli.Panel2.Controls.Add(Me.labJunk02)
        Me.panPericoli.Size = New System.Drawing.Size(496, 554)
        Me.panPericoli.SplitterDistance = 277
        Me.panPericoli.TabIndex = 5
        '
        'grdPericoliRaccolte
        '
        Me.grdPericoliRaccolte.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdPericoliRaccolte.DataSource = Nothing
        Me.grdPericoliRaccolte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdPericoliRaccolte.FullRowSelect = True
        Me.grdPericoliRaccolte.GridLines = True
        Me.grdPericoliRaccolte.HideSelection = False
        Me.grdPericoliRaccolte.Location = New System.Drawing.Point(0, 25)
        Me.grdPericoliRaccolte.MultiSelect = False
        Me.grdPericoliRaccolte.Name = "grdPericoliRaccolte"
        Me.grdPericoliRaccolte.OwnerDraw = True
        Me.grdPericoliRaccolte.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdPericoliRaccolte.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.grdPericoliRaccolte.ShowCommandMenuOnRightClick = True
        Me.grdPericoliRaccolte.Size = New System.Drawing.Size(496, 252)
        Me.grdPericoliRaccolte.TabIndex = 6
        Me.grdPericoliRaccolte.TintSortColumn = True
        Me.grdPericoliRaccolte.UseCompatibleStateImageBehavior = False
        Me.grdPericoliRaccolte.UseCustomSelectionColors = True
        Me.grdPericoliRaccolte.UseFiltering = True
        Me.grdPericoliRaccolte.View = System.Windows.Forms.View.Details
        '
        'tabFiltroPer
        '
        Me.tabFiltroPer.FlipButtons = False
        Me.tabFiltroPer.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tabFiltroPer.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P0Per, Me.P1Per, Me.P2Per, Me.P3Per, Me.buFiltroRaccoltaPericoli})
        Me.tabFiltroPer.Location = New System.Drawing.Point(0, 0)
        Me.tabFiltroPer.Name = "tabFiltroPer"
        Me.tabFiltroPer.RenderStyle = System.Windows.Forms.ToolStripRenderMode.Custom
        Me.tabFiltroPer.SelectedTab = Me.P0Per
        Me.tabFiltroPer.Size = New System.Drawing.Size(496, 25)
        Me.tabFiltroPer.TabIndex = 5
        Me.tabFiltroPer.Text = "Filtro pericoli"
        Me.tabFiltroPer.UseVisualStyles = True
        '
        'P0Per
        '
        Me.P0Per.Checked = True
        Me.P0Per.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.P0Per.HotTextColor = System.Drawing.SystemColors.ControlText
        Me.P0Per.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.P0Per.IsSelected = True
        Me.P0Per.Margin = New System.Windows.Forms.Padding(0)
        Me.P0Per.Name = "P0Per"
        Me.P0Per.Padding = New System.Windows.Forms.Padding(0)
        Me.P0Per.SelectedFont = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.P0Per.SelectedTextColor = System.Drawing.SystemColors.ControlText
        Me.P0Per.Size = New System.Drawing.Size(36, 25)
        Me.P0Per.Text = "Tutti"
        Me.P0Per.ToolTipText = "Mostra tutti i pericoli, gli eventi, e le situazioni pericolose in vigore"
        '
        'P1Per
        '
        Me.P1Per.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.P1Per.HotTextColor = System.Drawing.SystemColors.ControlText
        Me.P1Per.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.P1Per.IsSelected = False
        Me.P1Per.Margin = New System.Windows.Forms.Padding(0)
        Me.P1Per.Name = "P1Per"
        Me.P1Per.Padding = New System.Windows.Forms.Padding(0)
        Me.P1Per.SelectedFont = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.P1Per.SelectedTextColor = System.Drawing.SystemColors.ControlText
        Me.P1Per.Size = New System.Drawing.Size(50, 25)
        Me.P1Per.Text = "Pericoli"
        Me.P1Per.ToolTipText = "Mostra tutti i pericoli in vigore"
        '
        'P2Per
        '
        Me.P2Per.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.P2Per.HotTextColor = System.Drawing.SystemColors.ControlText
        Me.P2Per.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.P2Per.IsSelected = False
        Me.P2Per.Margin = New System.Windows.Forms.Padding(0)
        Me.P2Per.Name = "P2Per"
        Me.P2Per.Padding = New System.Windows.Forms.Padding(0)
        Me.P2Per.SelectedFont = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.P2Per.SelectedTextColor = System.Drawing.SystemColors.ControlText
        Me.P2Per.Size = New System.Drawing.Size(97, 25)
        Me.P2Per.Text = "Eventi pericolosi"
        Me.P2Per.ToolTipText = "Mostra tutti gli eventi pericolosi in vigore"
        '
        'P3Per
        '
        Me.P3Per.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.P3Per.HotTextColor = System.Drawing.SystemColors.ControlText
        Me.P3Per.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.P3Per.IsSelected = False
        Me.P3Per.Margin = New System.Windows.Forms.Padding(0)
        Me.P3Per.Name = "P3Per"
        Me.P3Per.Padding = New System.Windows.Forms.Padding(0)
        Me.P3Per.SelectedFont = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.P3Per.SelectedTextColor = System.Drawing.SystemColors.ControlText
        Me.P3Per.Size = New System.Drawing.Size(119, 25)
        Me.P3Per.Text = "Situazioni pericolose"
        Me.P3Per.ToolTipText = "Mostra tutte le situazioni pericolose in vigore"
        '
        'buFiltroRaccoltaPericoli
        '
        Me.buFiltroRaccoltaPericoli.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.buFiltroRaccoltaPericoli.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.buFiltroRaccoltaPericoli.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAllRaccoltePericoli, Me.sepFiltroRaccoltaPericoli})
        Me.buFiltroRaccoltaPericoli.Image = CType(resources.GetObject("buFiltroRaccoltaPericoli.Image"), System.Drawing.Image)
        Me.buFiltroRaccoltaPericoli.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buFiltroRaccoltaPericoli.Name = "buFiltroRaccoltaPericoli"
        Me.buFiltroRaccoltaPericoli.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.buFiltroRaccoltaPericoli.Size = New System.Drawing.Size(96, 22)
        Me.buFiltroRaccoltaPericoli.Text = "Raccolta: tutte"
        '
        'mnuAllRaccoltePericoli
        '
        Me.mnuAllRaccoltePericoli.Name = "mnuAllRaccoltePericoli"
        Me.mnuAllRaccoltePericoli.Size = New System.Drawing.Size(159, 22)
        Me.mnuAllRaccoltePericoli.Text = "Tutte le raccolte"
        '
        'sepFiltroRaccoltaPericoli
        '
        Me.sepFiltroRaccoltaPericoli.Name = "sepFiltroRaccoltaPericoli"
        Me.sepFiltroRaccoltaPericoli.Size = New System.Drawing.Size(156, 6)
        '
        'grdPericoliSelezione
        '
        Me.grdPericoliSelezione.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdPericoliSelezione.DataSource = Nothing
        Me.grdPericoliSelezione.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdPericoliSelezione.FullRowSelect = True
        Me.grdPericoliSelezione.GridLines = True
        Me.grdPericoliSelezione.HideSelection = False
        Me.grdPericoliSelezione.Location = New System.Drawing.Point(0, 20)
        Me.grdPericoliSelezione.MultiSelect = False
        Me.grdPericoliSelezione.Name = "grdPericoliSelezione"
        Me.grdPericoliSelezione.OwnerDraw = True
        Me.grdPericoliSelezione.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdPericoliSelezione.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.grdPericoliSelezione.ShowCommandMenuOnRightClick = True
        Me.grdPericoliSelezione.Size = New System.Drawing.Size(496, 253)
        Me.grdPericoliSelezione.TabIndex = 8
        Me.grdPericoliSelezione.TintSortColumn = True
        Me.grdPericoliSelezione.UseCompatibleStateImageBehavior = False
        Me.grdPericoliSelezione.UseCustomSelectionColors = True
        Me.grdPericoliSelezione.UseFiltering = True
        Me.grdPericoliSelezione.View = System.Windows.Forms.View.Details
        '
        'labJunk02
        '
        Me.labJunk02.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.labJunk02.Dock = System.Windows.Forms.DockStyle.Top
        Me.labJunk02.Location = New System.Drawing.Point(0, 0)
        Me.labJunk02.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.labJunk02.MaximumSize = New System.Drawing.Size(0, 20)
        Me.labJunk02.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labJunk02.Name = "labJunk02"
        Me.labJunk02.Size = New System.Drawing.Size(496, 20)
        Me.labJunk02.TabIndex = 7
        Me.labJunk02.Text = "Pericoli selezionati:"
        Me.labJunk02.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'P2
        '
        Me.P2.ActiveControl = Nothing
        Me.P2.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.P2.BorderStyle = Jallavik.Framework.UI.BorderStyles.None
        Me.P2.CaptionBeginColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.P2.CaptionEndColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.P2.CaptionFont = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Bold)
        Me.P2.CaptionGradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.P2.CaptionHeight = 26
        Me.P2.CaptionPosition = Jallavik.Framework.UI.CaptionPositions.Left
        Me.P2.CaptionText = "Seleziona la segnaletica"
        Me.P2.CaptionVisible = True
        Me.P2.Controls.Add(Me.panCartelli)
        Me.P2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.P2.GradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.P2.GradientEnd = System.Drawing.SystemColors.Window
        Me.P2.GradientStart = System.Drawing.SystemColors.Window
        Me.hlpProv.SetHelpKeyword(Me.P2, "cem4_Base_Documenti_FT_AS_VR_Editor_C6.htm")
        Me.hlpProv.SetHelpNavigator(Me.P2, System.Windows.Forms.HelpNavigator.Topic)
        Me.P2.ImageIndex = -1
        Me.P2.Name = "P2"
        Me.P2.PanelIcon = CType(resources.GetObject("P2.PanelIcon"), System.Drawing.Icon)?.ToBitmap()
        Me.P2.PanelIconVisible = False
        Me.P2.SelectedImageIndex = -1
        Me.hlpProv.SetShowHelp(Me.P2, True)
        Me.P2.Text = "Seleziona la segnaletica"
        Me.P2.TextAntialias = True
        '
        'panCartelli
        '
        Me.panCartelli.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panCartelli.Location = New System.Drawing.Point(0, 0)
        Me.panCartelli.Name = "panCartelli"
        Me.panCartelli.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'panCartelli.Panel1
        '
        Me.panCartelli.Panel1.Controls.Add(Me.grdCartelliRaccolte)
        Me.panCartelli.Panel1.Controls.Add(Me.tabFiltroCar)
        '
        'panCartelli.Panel2
        '
        Me.panCartelli.Panel2.Controls.Add(Me.grdCartelliSelezione)
        Me.panCartelli.Panel2.Controls.Add(Me.labJunk01)
        Me.panCartelli.Size = New System.Drawing.Size(496, 554)
        Me.panCartelli.SplitterDistance = 277
        Me.panCartelli.TabIndex = 11
        '
        'grdCartelliRaccolte
        '
        Me.grdCartelliRaccolte.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdCartelliRaccolte.DataSource = Nothing
        Me.grdCartelliRaccolte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdCartelliRaccolte.FullRowSelect = True
        Me.grdCartelliRaccolte.GridLines = True
        Me.grdCartelliRaccolte.HideSelection = False
        Me.grdCartelliRaccolte.Location = New System.Drawing.Point(0, 25)
        Me.grdCartelliRaccolte.MultiSelect = False
        Me.grdCartelliRaccolte.Name = "grdCartelliRaccolte"
        Me.grdCartelliRaccolte.OwnerDraw = True
        Me.grdCartelliRaccolte.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdCartelliRaccolte.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.grdCartelliRaccolte.ShowCommandMenuOnRightClick = True
        Me.grdCartelliRaccolte.Size = New System.Drawing.Size(496, 252)
        Me.grdCartelliRaccolte.TabIndex = 0
        Me.grdCartelliRaccolte.TintSortColumn = True
        Me.grdCartelliRaccolte.UseCompatibleStateImageBehavior = False
        Me.grdCartelliRaccolte.UseCustomSelectionColors = True
        Me.grdCartelliRaccolte.UseFiltering = True
        Me.grdCartelliRaccolte.View = System.Windows.Forms.View.Details
        '
        'grdCartelliSelezione
        '
        Me.grdCartelliSelezione.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdCartelliSelezione.DataSource = Nothing
        Me.grdCartelliSelezione.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdCartelliSelezione.FullRowSelect = True
        Me.grdCartelliSelezione.GridLines = True
        Me.grdCartelliSelezione.HideSelection = False
        Me.grdCartelliSelezione.Location = New System.Drawing.Point(0, 20)
        Me.grdCartelliSelezione.MultiSelect = False
        Me.grdCartelliSelezione.Name = "grdCartelliSelezione"
        Me.grdCartelliSelezione.OwnerDraw = True
        Me.grdCartelliSelezione.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdCartelliSelezione.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.grdCartelliSelezione.ShowCommandMenuOnRightClick = True
        Me.grdCartelliSelezione.Size = New System.Drawing.Size(496, 253)
        Me.grdCartelliSelezione.TabIndex = 5
        Me.grdCartelliSelezione.TintSortColumn = True
        Me.grdCartelliSelezione.UseCompatibleStateImageBehavior = False
        Me.grdCartelliSelezione.UseCustomSelectionColors = True
        Me.grdCartelliSelezione.UseFiltering = True
        Me.grdCartelliSelezione.View = System.Windows.Forms.View.Details
        '
        'labJunk01
        '
        Me.labJunk01.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.labJunk01.Dock = System.Windows.Forms.DockStyle.Top
        Me.labJunk01.Location = New System.Drawing.Point(0, 0)
        Me.labJunk01.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.labJunk01.MaximumSize = New System.Drawing.Size(0, 20)
        Me.labJunk01.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labJunk01.Name = "labJunk01"
        Me.labJunk01.Size = New System.Drawing.Size(496, 20)
        Me.labJunk01.TabIndex = 6
        Me.labJunk01.Text = "Cartelli selezionati:"
        Me.labJunk01.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'P3
        '
        Me.P3.ActiveControl = Nothing
        Me.P3.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.P3.BorderStyle = Jallavik.Framework.UI.BorderStyles.None
        Me.P3.CaptionBeginColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.P3.CaptionEndColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.P3.CaptionFont = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Bold)
        Me.P3.CaptionGradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.P3.CaptionHeight = 26
        Me.P3.CaptionPosition = Jallavik.Framework.UI.CaptionPositions.Left
        Me.P3.CaptionText = "Imposta la stima del rischio"
        Me.P3.CaptionVisible = True
        Me.P3.Controls.Add(Me.panRischio)
        Me.P3.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.P3.GradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.P3.GradientEnd = System.Drawing.SystemColors.Window
        Me.P3.GradientStart = System.Drawing.SystemColors.Window
        Me.hlpProv.SetHelpKeyword(Me.P3, "cem4_Base_Documenti_FT_AS_VR_Editor_C7.htm")
        Me.hlpProv.SetHelpNavigator(Me.P3, System.Windows.Forms.HelpNavigator.Topic)
        Me.P3.ImageIndex = -1
        Me.P3.Name = "P3"
        Me.P3.PanelIcon = CType(resources.GetObject("P3.PanelIcon"), System.Drawing.Icon)?.ToBitmap()
        Me.P3.PanelIconVisible = False
        Me.P3.SelectedImageIndex = -1
        Me.hlpProv.SetShowHelp(Me.P3, True)
        Me.P3.Text = "Imposta la stima del rischio"
        Me.P3.TextAntialias = True
        '
        'panRischio
        '
        Me.panRischio.ColumnCount = 1
        Me.panRischio.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panRischio.Controls.Add(Me.panRischio2, 0, 1)
        Me.panRischio.Controls.Add(Me.panRischio1, 0, 0)
        Me.panRischio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panRischio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panRischio.Location = New System.Drawing.Point(0, 0)
        Me.panRischio.Name = "panRischio"
        Me.panRischio.RowCount = 2
        Me.panRischio.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panRischio.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panRischio.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.panRischio.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.hlpProv.SetShowHelp(Me.panRischio, True)
        Me.panRischio.Size = New System.Drawing.Size(200, 100)
        Me.panRischio.TabIndex = 0
        '
        'P4
        '
        Me.P4.ActiveControl = Nothing
        Me.P4.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.P4.BorderStyle = Jallavik.Framework.UI.BorderStyles.None
        Me.P4.CaptionBeginColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.P4.CaptionEndColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.P4.CaptionFont = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Bold)
        Me.P4.CaptionGradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.P4.CaptionHeight = 26
        Me.P4.CaptionPosition = Jallavik.Framework.UI.CaptionPositions.Left
        Me.P4.CaptionText = "Immagini allegate"
        Me.P4.CaptionVisible = True
        Me.P4.Controls.Add(Me.grdImmagini)
        Me.P4.Controls.Add(Me.tabFiltroPic)
        Me.P4.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.P4.GradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.P4.GradientEnd = System.Drawing.SystemColors.Window
        Me.P4.GradientStart = System.Drawing.SystemColors.Window
        Me.hlpProv.SetHelpKeyword(Me.P4, "cem4_Base_Documenti_FT_AS_VR_Editor_Pic.htm")
        Me.hlpProv.SetHelpNavigator(Me.P4, System.Windows.Forms.HelpNavigator.Topic)
        Me.P4.ImageIndex = -1
        Me.P4.Name = "P4"
        Me.P4.PanelIcon = CType(resources.GetObject("P4.PanelIcon"), System.Drawing.Icon)?.ToBitmap()
        Me.P4.PanelIconVisible = False
        Me.P4.SelectedImageIndex = -1
        Me.hlpProv.SetShowHelp(Me.P4, True)
        Me.P4.Text = "Immagini allegate"
        Me.P4.TextAntialias = True
        '
        'grdImmagini
        '
        Me.grdImmagini.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdImmagini.DataSource = Nothing
        Me.grdImmagini.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdImmagini.EmptyListMsg = "Nessuna immagine inserita"
        Me.grdImmagini.FullRowSelect = True
        Me.grdImmagini.GridLines = True
        Me.grdImmagini.HideSelection = False
        Me.grdImmagini.Location = New System.Drawing.Point(0, 25)
        Me.grdImmagini.MenuLabelColumns = "Colonne"
        Me.grdImmagini.MenuLabelGroupBy = "Raggruppa per '{0}'"
        Me.grdImmagini.MenuLabelLockGroupingOn = "Blocca il raggruppamento per '{0}'"
        Me.grdImmagini.MenuLabelSelectColumns = "Seleziona colonne..."
        Me.grdImmagini.MenuLabelSortAscending = "Ordine crescente per '{0}'"
        Me.grdImmagini.MenuLabelSortDescending = "Ordine decrescente per '{0}'"
        Me.grdImmagini.MenuLabelTurnOffGroups = "Disattiva i gruppi"
        Me.grdImmagini.MenuLabelUnlockGroupingOn = "Sblocca il raggruppamento per '{0}'"
        Me.grdImmagini.MenuLabelUnsort = "Nessun ordinamento"
        Me.grdImmagini.MultiSelect = False
        Me.grdImmagini.Name = "grdImmagini"
        Me.grdImmagini.OwnerDraw = True
        Me.grdImmagini.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdImmagini.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.grdImmagini.ShowCommandMenuOnRightClick = True
        Me.grdImmagini.ShowGroups = False
        Me.hlpProv.SetShowHelp(Me.grdImmagini, True)
        Me.grdImmagini.Size = New System.Drawing.Size(200, 75)
        Me.grdImmagini.TabIndex = 5
        Me.grdImmagini.TintSortColumn = True
        Me.grdImmagini.UseCompatibleStateImageBehavior = False
        Me.grdImmagini.UseCustomSelectionColors = True
        Me.grdImmagini.UseFiltering = True
        Me.grdImmagini.View = System.Windows.Forms.View.Details
        '
        'tabFiltroPic
        '
        Me.tabFiltroPic.AutoSize = False
        Me.tabFiltroPic.FlipButtons = False
        Me.tabFiltroPic.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tabFiltroPic.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P0Pic, Me.P1Pic})
        Me.tabFiltroPic.Location = New System.Drawing.Point(0, 0)
        Me.tabFiltroPic.Name = "tabFiltroPic"
        Me.tabFiltroPic.RenderStyle = System.Windows.Forms.ToolStripRenderMode.System
        Me.tabFiltroPic.SelectedTab = Me.P0Pic
        Me.hlpProv.SetShowHelp(Me.tabFiltroPic, True)
        Me.tabFiltroPic.Size = New System.Drawing.Size(200, 25)
        Me.tabFiltroPic.TabIndex = 11
        Me.tabFiltroPic.Text = "TabStrip1"
        Me.tabFiltroPic.UseVisualStyles = True
        '
        'P0Pic
        '
        Me.P0Pic.Checked = True
        Me.P0Pic.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.P0Pic.ForeColor = System.Drawing.SystemColors.ControlText
        Me.P0Pic.HotTextColor = System.Drawing.SystemColors.ControlText
        Me.P0Pic.Image = CType(resources.GetObject("P0Pic.Image"), System.Drawing.Image)
        Me.P0Pic.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.P0Pic.IsSelected = True
        Me.P0Pic.Margin = New System.Windows.Forms.Padding(0)
        Me.P0Pic.Name = "P0Pic"
        Me.P0Pic.Padding = New System.Windows.Forms.Padding(0)
        Me.P0Pic.SelectedFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.P0Pic.SelectedTextColor = System.Drawing.SystemColors.ControlText
        Me.P0Pic.Size = New System.Drawing.Size(39, 25)
        Me.P0Pic.Text = "Tutte"
        '
        'P1Pic
        '
        Me.P1Pic.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.P1Pic.ForeColor = System.Drawing.SystemColors.ControlText
        Me.P1Pic.HotTextColor = System.Drawing.SystemColors.ControlText
        Me.P1Pic.Image = CType(resources.GetObject("P1Pic.Image"), System.Drawing.Image)
        Me.P1Pic.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.P1Pic.IsSelected = False
        Me.P1Pic.Margin = New System.Windows.Forms.Padding(0)
        Me.P1Pic.Name = "P1Pic"
        Me.P1Pic.Padding = New System.Windows.Forms.Padding(0)
        Me.P1Pic.SelectedFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.P1Pic.SelectedTextColor = System.Drawing.SystemColors.ControlText
        Me.P1Pic.Size = New System.Drawing.Size(167, 25)
        Me.P1Pic.Text = "Valutazione requisito corrente"
        '
        'P5
        '
        Me.P5.ActiveControl = Nothing
        Me.P5.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.P5.BorderStyle = Jallavik.Framework.UI.BorderStyles.None
        Me.P5.CaptionBeginColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.P5.CaptionEndColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.P5.CaptionFont = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Bold)
        Me.P5.CaptionGradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.P5.CaptionHeight = 26
        Me.P5.CaptionPosition = Jallavik.Framework.UI.CaptionPositions.Left
        Me.P5.CaptionText = "Seleziona i RESS"
        Me.P5.CaptionVisible = True
        Me.P5.Controls.Add(Me.panRequisiti)
        Me.P5.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.P5.GradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.P5.GradientEnd = System.Drawing.SystemColors.Window
        Me.P5.GradientStart = System.Drawing.SystemColors.Window
        Me.P5.ImageIndex = -1
        Me.P5.Name = "P5"
        Me.P5.PanelIcon = Nothing
        Me.P5.PanelIconVisible = False
        Me.P5.SelectedImageIndex = -1
        Me.hlpProv.SetShowHelp(Me.P5, True)
        Me.P5.Text = "Seleziona i RESS"
        Me.P5.TextAntialias = True
        '
        'P0
        '
        Me.P0.ActiveControl = Nothing
        Me.P0.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.P0.BorderStyle = Jallavik.Framework.UI.BorderStyles.None
        Me.P0.CaptionBeginColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.P0.CaptionEndColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.P0.CaptionFont = New System.Drawing.Font("Trebuchet MS", 9.75!, System.Drawing.FontStyle.Bold)
        Me.P0.CaptionGradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.P0.CaptionHeight = 26
        Me.P0.CaptionPosition = Jallavik.Framework.UI.CaptionPositions.Left
        Me.P0.CaptionText = "Seleziona le condizioni operative"
        Me.P0.CaptionVisible = True
        Me.P0.Controls.Add(Me.lisConds)
        Me.P0.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.P0.GradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.P0.GradientEnd = System.Drawing.SystemColors.Window
        Me.P0.GradientStart = System.Drawing.SystemColors.Window
        Me.hlpProv.SetHelpKeyword(Me.P0, "cem4_Base_Documenti_FT_AS_VR_Editor_C2.htm")
        Me.hlpProv.SetHelpNavigator(Me.P0, System.Windows.Forms.HelpNavigator.Topic)
        Me.P0.ImageIndex = -1
        Me.P0.Name = "P0"
        Me.P0.PanelIcon = Nothing
        Me.P0.PanelIconVisible = True
        Me.P0.SelectedImageIndex = -1
        Me.hlpProv.SetShowHelp(Me.P0, True)
        Me.P0.Text = "Seleziona le condizioni operative"
        Me.P0.TextAntialias = True
        '
        'frmToolVREditing
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 581)
        Me.Controls.Add(Me.T1)
        Me.Controls.Add(Me.barSelection)
        Me.DockAreas = CType(((((Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.Float Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockLeft) _
            Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockRight) _
            Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockTop) _
            Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockBottom), Jallavik.Framework.UI.DockingSuite.Docking.DockAreas)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.hlpProv.SetHelpKeyword(Me, "cem4_Base_Documenti_FT_AS_VR_Editor.htm")
        Me.hlpProv.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmToolVREditing"
        Me.hlpProv.SetShowHelp(Me, True)
        Me.ShowHint = Jallavik.Framework.UI.DockingSuite.Docking.DockState.Unknown
        Me.Text = "Modifica dati valutazione del requisito"
        Me.panRequisiti.Panel1.ResumeLayout(False)
        CType(Me.panRequisiti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panRequisiti.ResumeLayout(False)
        CType(Me.grdRequisiti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabFiltroCar.ResumeLayout(False)
        Me.tabFiltroCar.PerformLayout()
        CType(Me.barSelection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.barSelection.ResumeLayout(False)
        Me.band1.ClientArea.ResumeLayout(False)
        Me.band1.ResumeLayout(False)
        CType(Me.panPericoliSel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panPericoliSel.ResumeLayout(False)
        CType(Me.panPericoliCommands, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panPericoliCommands.ResumeLayout(False)
        Me.tabPericoliCommands.ResumeLayout(False)
        Me.tabPericoliCommands.PerformLayout()
        Me.band2.ClientArea.ResumeLayout(False)
        Me.band2.ResumeLayout(False)
        CType(Me.panCartelliSel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panCartelliSel.ResumeLayout(False)
        CType(Me.panCartelliCommands, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panCartelliCommands.ResumeLayout(False)
        Me.tabCartelliCommands.ResumeLayout(False)
        Me.tabCartelliCommands.PerformLayout()
        Me.band0.ClientArea.ResumeLayout(False)
        Me.band0.ResumeLayout(False)
        CType(Me.panCondOp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panCondOp.ResumeLayout(False)
        Me.tabCondOp.ResumeLayout(False)
        Me.tabCondOp.PerformLayout()
        Me.band4.ClientArea.ResumeLayout(False)
        Me.band4.ResumeLayout(False)
        CType(Me.panPictures, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panPictures.ResumeLayout(False)
        CType(Me.panPicCommands, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panPicCommands.ResumeLayout(False)
        Me.tabPicCommands.ResumeLayout(False)
        Me.tabPicCommands.PerformLayout()
        Me.band5.ClientArea.ResumeLayout(False)
        Me.band5.ResumeLayout(False)
        CType(Me.panRequisitiSel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panRequisitiSel.ResumeLayout(False)
        Me.band3.ClientArea.ResumeLayout(False)
        Me.band3.ResumeLayout(False)
        CType(Me.panSRInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panSRInfo.ResumeLayout(False)
        Me.tabSRInfo.ResumeLayout(False)
        CType(Me.panSR2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panSR2.ResumeLayout(False)
        Me.tabSR2.ResumeLayout(False)
        CType(Me.picSR2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panSR1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panSR1.ResumeLayout(False)
        Me.tabSR1.ResumeLayout(False)
        CType(Me.picSR1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.T1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.T1.ResumeLayout(False)
        CType(Me.P1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.P1.ResumeLayout(False)
        Me.panPericoli.Panel1.ResumeLayout(False)
        Me.panPericoli.Panel1.PerformLayout()
        Me.panPericoli.Panel2.ResumeLayout(False)
        CType(Me.panPericoli, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panPericoli.ResumeLayout(False)
        CType(Me.grdPericoliRaccolte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabFiltroPer.ResumeLayout(False)
        Me.tabFiltroPer.PerformLayout()
        CType(Me.grdPericoliSelezione, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.P2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.P2.ResumeLayout(False)
        Me.panCartelli.Panel1.ResumeLayout(False)
        Me.panCartelli.Panel2.ResumeLayout(False)
        CType(Me.panCartelli, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panCartelli.ResumeLayout(False)
        CType(Me.grdCartelliRaccolte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdCartelliSelezione, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.P3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.P3.ResumeLayout(False)
        Me.panRischio.ResumeLayout(False)
        CType(Me.P4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.P4.ResumeLayout(False)
        CType(Me.grdImmagini, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabFiltroPic.ResumeLayout(False)
        Me.tabFiltroPic.PerformLayout()
        CType(Me.P5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.P5.ResumeLayout(False)
        CType(Me.P0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.P0.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
