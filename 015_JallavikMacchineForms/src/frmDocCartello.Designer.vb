Imports Jallavik.Framework.UI.Menu
Partial Class frmDocCartello
    Inherits Core.WinManager.Forms.frmDoc
    Implements ISupportsEdit

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDocCartello))
        Me.panMain = New System.Windows.Forms.SplitContainer()
        Me.panStruttura = New System.Windows.Forms.TableLayoutPanel()
        Me.comRaccolta = New Jallavik.Framework.UI.ComboBoxes.ucComboBox()
        Me.tvStruttura = New System.Windows.Forms.TreeView()
        Me.labRaccolta = New System.Windows.Forms.Label()
        Me.barStruttura = New System.Windows.Forms.ToolStrip()
        Me.buTreeNew = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuNewRaccolta = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewSep000 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuNewCapitoloAfter = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewCapitoloInto = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewCapitoloBefore = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewSep001 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuNewCartelloAfter = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewCartelloInto = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewCartelloBefore = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewSep002 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuNewAva = New System.Windows.Forms.ToolStripMenuItem()
        Me.buTreeTools = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuToolsOrdina = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepTools001 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuToolsChangeFormato = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsChangeStato = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsMoveTo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsMoveToNewRaccolta = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepTools003 = New System.Windows.Forms.ToolStripSeparator()
        Me.sepTools002 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuToolsTipoNumerazione = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNumeri123 = New System.Windows.Forms.ToolStripMenuItem()
        Me.sep010 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuNumeriABCLower = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNumeriABCUpper = New System.Windows.Forms.ToolStripMenuItem()
        Me.sep020 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuNumeriRomaUpper = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNumeriRomaLower = New System.Windows.Forms.ToolStripMenuItem()
        Me.buTreeDown = New System.Windows.Forms.ToolStripButton()
        Me.buTreeUp = New System.Windows.Forms.ToolStripButton()
        Me.buTreeLeft = New System.Windows.Forms.ToolStripButton()
        Me.buTreeRight = New System.Windows.Forms.ToolStripButton()
        Me.panOggetto = New System.Windows.Forms.SplitContainer()
        Me.panAnteprimaNote = New System.Windows.Forms.TableLayoutPanel()
        Me.comStato = New Jallavik.Framework.UI.ComboBoxes.ucComboBox()
        Me.labStato = New System.Windows.Forms.Label()
        Me.comFormato = New Jallavik.Framework.UI.ComboBoxes.ucComboBox()
        Me.labFormato = New System.Windows.Forms.Label()
        Me.panAnteprima = New System.Windows.Forms.Panel()
        Me.picAnteprima = New System.Windows.Forms.PictureBox()
        Me.panPictureMain = New System.Windows.Forms.Panel()
        Me.panPicture = New System.Windows.Forms.Panel()
        Me.picOggetto = New System.Windows.Forms.PictureBox()
        Me.barPicture = New System.Windows.Forms.ToolStrip()
        Me.buPictureChange = New System.Windows.Forms.ToolStripButton()
        Me.buPictureSave = New System.Windows.Forms.ToolStripButton()
        Me.sepPicture001 = New System.Windows.Forms.ToolStripSeparator()
        Me.buPictureDelete = New System.Windows.Forms.ToolStripButton()
        Me.sepPicture002 = New System.Windows.Forms.ToolStripSeparator()
        Me.buPicturePreview = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuPicturePreviewChange = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPicturePreviewDefault = New System.Windows.Forms.ToolStripMenuItem()
        Me.panEditor = New System.Windows.Forms.Panel()
        Me.barTitolo = New System.Windows.Forms.ToolStrip()
        Me.labCodice = New System.Windows.Forms.ToolStripLabel()
        Me.txtCodice = New System.Windows.Forms.ToolStripTextBox()
        Me.labTitolo = New System.Windows.Forms.ToolStripLabel()
        Me.txtTitolo = New System.Windows.Forms.ToolStripTextBox()
        Me.diaOpen = New System.Windows.Forms.OpenFileDialog()
        Me.bsLocaleStato = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsLocaleStato2 = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsRiepilogoRaccolte = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.Panel1.SuspendLayout()
        Me.panMain.Panel2.SuspendLayout()
        Me.panMain.SuspendLayout()
        Me.panStruttura.SuspendLayout()
        Me.barStruttura.SuspendLayout()
        CType(Me.panOggetto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panOggetto.Panel1.SuspendLayout()
        Me.panOggetto.Panel2.SuspendLayout()
        Me.panOggetto.SuspendLayout()
        Me.panAnteprimaNote.SuspendLayout()
        Me.panAnteprima.SuspendLayout()
        CType(Me.picAnteprima, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panPictureMain.SuspendLayout()
        Me.panPicture.SuspendLayout()
        CType(Me.picOggetto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.barPicture.SuspendLayout()
        Me.barTitolo.SuspendLayout()
        CType(Me.bsLocaleStato, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsLocaleStato2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsRiepilogoRaccolte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'errProv
        '
        resources.ApplyResources(Me.errProv, "errProv")
        '
        'hlpProv
        '
        resources.ApplyResources(Me.hlpProv, "hlpProv")
        '
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.errProv.SetError(Me.panMain, resources.GetString("panMain.Error"))
        Me.hlpProv.SetHelpKeyword(Me.panMain, resources.GetString("panMain.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.panMain, CType(resources.GetObject("panMain.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.panMain, resources.GetString("panMain.HelpString"))
        Me.errProv.SetIconAlignment(Me.panMain, CType(resources.GetObject("panMain.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.panMain, CType(resources.GetObject("panMain.IconPadding"), Integer))
        Me.panMain.Name = "panMain"
        '
        'panMain.Panel1
        '
        resources.ApplyResources(Me.panMain.Panel1, "panMain.Panel1")
        Me.panMain.Panel1.Controls.Add(Me.panStruttura)
        Me.panMain.Panel1.Controls.Add(Me.barStruttura)
        Me.errProv.SetError(Me.panMain.Panel1, resources.GetString("panMain.Panel1.Error"))
        Me.hlpProv.SetHelpKeyword(Me.panMain.Panel1, resources.GetString("panMain.Panel1.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.panMain.Panel1, CType(resources.GetObject("panMain.Panel1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.panMain.Panel1, resources.GetString("panMain.Panel1.HelpString"))
        Me.errProv.SetIconAlignment(Me.panMain.Panel1, CType(resources.GetObject("panMain.Panel1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.panMain.Panel1, CType(resources.GetObject("panMain.Panel1.IconPadding"), Integer))
        Me.hlpProv.SetShowHelp(Me.panMain.Panel1, CType(resources.GetObject("panMain.Panel1.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.panMain.Panel1, resources.GetString("panMain.Panel1.ToolTip"))
        '
        'panMain.Panel2
        '
        resources.ApplyResources(Me.panMain.Panel2, "panMain.Panel2")
        Me.panMain.Panel2.Controls.Add(Me.panOggetto)
        Me.panMain.Panel2.Controls.Add(Me.barTitolo)
        Me.errProv.SetError(Me.panMain.Panel2, resources.GetString("panMain.Panel2.Error"))
        Me.hlpProv.SetHelpKeyword(Me.panMain.Panel2, resources.GetString("panMain.Panel2.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.panMain.Panel2, CType(resources.GetObject("panMain.Panel2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.panMain.Panel2, resources.GetString("panMain.Panel2.HelpString"))
        Me.errProv.SetIconAlignment(Me.panMain.Panel2, CType(resources.GetObject("panMain.Panel2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.panMain.Panel2, CType(resources.GetObject("panMain.Panel2.IconPadding"), Integer))
        Me.hlpProv.SetShowHelp(Me.panMain.Panel2, CType(resources.GetObject("panMain.Panel2.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.panMain.Panel2, resources.GetString("panMain.Panel2.ToolTip"))
        Me.hlpProv.SetShowHelp(Me.panMain, CType(resources.GetObject("panMain.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.panMain, resources.GetString("panMain.ToolTip"))
        '
        'panStruttura
        '
        resources.ApplyResources(Me.panStruttura, "panStruttura")
        Me.panStruttura.Controls.Add(Me.comRaccolta, 1, 0)
        Me.panStruttura.Controls.Add(Me.tvStruttura, 0, 1)
        Me.panStruttura.Controls.Add(Me.labRaccolta, 0, 0)
        Me.errProv.SetError(Me.panStruttura, resources.GetString("panStruttura.Error"))
        Me.hlpProv.SetHelpKeyword(Me.panStruttura, resources.GetString("panStruttura.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.panStruttura, CType(resources.GetObject("panStruttura.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.panStruttura, resources.GetString("panStruttura.HelpString"))
        Me.errProv.SetIconAlignment(Me.panStruttura, CType(resources.GetObject("panStruttura.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.panStruttura, CType(resources.GetObject("panStruttura.IconPadding"), Integer))
        Me.panStruttura.Name = "panStruttura"
        Me.hlpProv.SetShowHelp(Me.panStruttura, CType(resources.GetObject("panStruttura.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.panStruttura, resources.GetString("panStruttura.ToolTip"))
        '
        'comRaccolta
        '
        resources.ApplyResources(Me.comRaccolta, "comRaccolta")
        Me.comRaccolta.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.comRaccolta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.errProv.SetError(Me.comRaccolta, resources.GetString("comRaccolta.Error"))
        Me.comRaccolta.FormattingEnabled = True
        Me.hlpProv.SetHelpKeyword(Me.comRaccolta, resources.GetString("comRaccolta.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.comRaccolta, CType(resources.GetObject("comRaccolta.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.comRaccolta, resources.GetString("comRaccolta.HelpString"))
        Me.errProv.SetIconAlignment(Me.comRaccolta, CType(resources.GetObject("comRaccolta.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.comRaccolta, CType(resources.GetObject("comRaccolta.IconPadding"), Integer))
        Me.comRaccolta.ImageList = Nothing
        Me.comRaccolta.Indent = 0
        Me.comRaccolta.Name = "comRaccolta"
        Me.hlpProv.SetShowHelp(Me.comRaccolta, CType(resources.GetObject("comRaccolta.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.comRaccolta, resources.GetString("comRaccolta.ToolTip"))
        '
        'tvStruttura
        '
        resources.ApplyResources(Me.tvStruttura, "tvStruttura")
        Me.tvStruttura.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvStruttura.CheckBoxes = True
        Me.panStruttura.SetColumnSpan(Me.tvStruttura, 2)
        Me.errProv.SetError(Me.tvStruttura, resources.GetString("tvStruttura.Error"))
        Me.hlpProv.SetHelpKeyword(Me.tvStruttura, resources.GetString("tvStruttura.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.tvStruttura, CType(resources.GetObject("tvStruttura.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.tvStruttura, resources.GetString("tvStruttura.HelpString"))
        Me.tvStruttura.HideSelection = False
        Me.errProv.SetIconAlignment(Me.tvStruttura, CType(resources.GetObject("tvStruttura.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.tvStruttura, CType(resources.GetObject("tvStruttura.IconPadding"), Integer))
        Me.tvStruttura.ItemHeight = 18
        Me.tvStruttura.Name = "tvStruttura"
        Me.hlpProv.SetShowHelp(Me.tvStruttura, CType(resources.GetObject("tvStruttura.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.tvStruttura, resources.GetString("tvStruttura.ToolTip"))
        '
        'labRaccolta
        '
        resources.ApplyResources(Me.labRaccolta, "labRaccolta")
        Me.errProv.SetError(Me.labRaccolta, resources.GetString("labRaccolta.Error"))
        Me.hlpProv.SetHelpKeyword(Me.labRaccolta, resources.GetString("labRaccolta.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.labRaccolta, CType(resources.GetObject("labRaccolta.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.labRaccolta, resources.GetString("labRaccolta.HelpString"))
        Me.errProv.SetIconAlignment(Me.labRaccolta, CType(resources.GetObject("labRaccolta.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.labRaccolta, CType(resources.GetObject("labRaccolta.IconPadding"), Integer))
        Me.labRaccolta.Name = "labRaccolta"
        Me.hlpProv.SetShowHelp(Me.labRaccolta, CType(resources.GetObject("labRaccolta.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.labRaccolta, resources.GetString("labRaccolta.ToolTip"))
        '
        'barStruttura
        '
        resources.ApplyResources(Me.barStruttura, "barStruttura")
        Me.errProv.SetError(Me.barStruttura, resources.GetString("barStruttura.Error"))
        Me.hlpProv.SetHelpKeyword(Me.barStruttura, resources.GetString("barStruttura.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.barStruttura, CType(resources.GetObject("barStruttura.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.barStruttura, resources.GetString("barStruttura.HelpString"))
        Me.errProv.SetIconAlignment(Me.barStruttura, CType(resources.GetObject("barStruttura.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.barStruttura, CType(resources.GetObject("barStruttura.IconPadding"), Integer))
        Me.barStruttura.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buTreeNew, Me.buTreeTools, Me.buTreeDown, Me.buTreeUp, Me.buTreeLeft, Me.buTreeRight})
        Me.barStruttura.Name = "barStruttura"
        Me.hlpProv.SetShowHelp(Me.barStruttura, CType(resources.GetObject("barStruttura.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.barStruttura, resources.GetString("barStruttura.ToolTip"))
        '
        'buTreeNew
        '
        resources.ApplyResources(Me.buTreeNew, "buTreeNew")
        Me.buTreeNew.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNewRaccolta, Me.mnuNewSep000, Me.mnuNewCapitoloAfter, Me.mnuNewCapitoloInto, Me.mnuNewCapitoloBefore, Me.mnuNewSep001, Me.mnuNewCartelloAfter, Me.mnuNewCartelloInto, Me.mnuNewCartelloBefore, Me.mnuNewSep002, Me.mnuNewAva})
        Me.buTreeNew.Image = My.Resources.Resources.tbrAdds16
        Me.buTreeNew.Name = "buTreeNew"
        '
        'mnuNewRaccolta
        '
        resources.ApplyResources(Me.mnuNewRaccolta, "mnuNewRaccolta")
        Me.mnuNewRaccolta.Name = "mnuNewRaccolta"
        '
        'mnuNewSep000
        '
        resources.ApplyResources(Me.mnuNewSep000, "mnuNewSep000")
        Me.mnuNewSep000.Name = "mnuNewSep000"
        '
        'mnuNewCapitoloAfter
        '
        resources.ApplyResources(Me.mnuNewCapitoloAfter, "mnuNewCapitoloAfter")
        Me.mnuNewCapitoloAfter.Name = "mnuNewCapitoloAfter"
        '
        'mnuNewCapitoloInto
        '
        resources.ApplyResources(Me.mnuNewCapitoloInto, "mnuNewCapitoloInto")
        Me.mnuNewCapitoloInto.Name = "mnuNewCapitoloInto"
        '
        'mnuNewCapitoloBefore
        '
        resources.ApplyResources(Me.mnuNewCapitoloBefore, "mnuNewCapitoloBefore")
        Me.mnuNewCapitoloBefore.Name = "mnuNewCapitoloBefore"
        '
        'mnuNewSep001
        '
        resources.ApplyResources(Me.mnuNewSep001, "mnuNewSep001")
        Me.mnuNewSep001.Name = "mnuNewSep001"
        '
        'mnuNewCartelloAfter
        '
        resources.ApplyResources(Me.mnuNewCartelloAfter, "mnuNewCartelloAfter")
        Me.mnuNewCartelloAfter.Name = "mnuNewCartelloAfter"
        '
        'mnuNewCartelloInto
        '
        resources.ApplyResources(Me.mnuNewCartelloInto, "mnuNewCartelloInto")
        Me.mnuNewCartelloInto.Name = "mnuNewCartelloInto"
        '
        'mnuNewCartelloBefore
        '
        resources.ApplyResources(Me.mnuNewCartelloBefore, "mnuNewCartelloBefore")
        Me.mnuNewCartelloBefore.Name = "mnuNewCartelloBefore"
        '
        'mnuNewSep002
        '
        resources.ApplyResources(Me.mnuNewSep002, "mnuNewSep002")
        Me.mnuNewSep002.Name = "mnuNewSep002"
        '
        'mnuNewAva
        '
        resources.ApplyResources(Me.mnuNewAva, "mnuNewAva")
        Me.mnuNewAva.Name = "mnuNewAva"
        '
        'buTreeTools
        '
        resources.ApplyResources(Me.buTreeTools, "buTreeTools")
        Me.buTreeTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolsOrdina, Me.sepTools001, Me.mnuToolsChangeFormato, Me.mnuToolsChangeStato, Me.mnuToolsMoveTo, Me.sepTools002, Me.mnuToolsTipoNumerazione})
        Me.buTreeTools.Image = My.Resources.Resources.tbrToolAdms16
        Me.buTreeTools.Name = "buTreeTools"
        '
        'mnuToolsOrdina
        '
        resources.ApplyResources(Me.mnuToolsOrdina, "mnuToolsOrdina")
        Me.mnuToolsOrdina.Name = "mnuToolsOrdina"
        '
        'sepTools001
        '
        resources.ApplyResources(Me.sepTools001, "sepTools001")
        Me.sepTools001.Name = "sepTools001"
        '
        'mnuToolsChangeFormato
        '
        resources.ApplyResources(Me.mnuToolsChangeFormato, "mnuToolsChangeFormato")
        Me.mnuToolsChangeFormato.Name = "mnuToolsChangeFormato"
        '
        'mnuToolsChangeStato
        '
        resources.ApplyResources(Me.mnuToolsChangeStato, "mnuToolsChangeStato")
        Me.mnuToolsChangeStato.Name = "mnuToolsChangeStato"
        '
        'mnuToolsMoveTo
        '
        resources.ApplyResources(Me.mnuToolsMoveTo, "mnuToolsMoveTo")
        Me.mnuToolsMoveTo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolsMoveToNewRaccolta, Me.sepTools003})
        Me.mnuToolsMoveTo.Name = "mnuToolsMoveTo"
        '
        'mnuToolsMoveToNewRaccolta
        '
        resources.ApplyResources(Me.mnuToolsMoveToNewRaccolta, "mnuToolsMoveToNewRaccolta")
        Me.mnuToolsMoveToNewRaccolta.Name = "mnuToolsMoveToNewRaccolta"
        '
        'sepTools003
        '
        resources.ApplyResources(Me.sepTools003, "sepTools003")
        Me.sepTools003.Name = "sepTools003"
        '
        'sepTools002
        '
        resources.ApplyResources(Me.sepTools002, "sepTools002")
        Me.sepTools002.Name = "sepTools002"
        '
        'mnuToolsTipoNumerazione
        '
        resources.ApplyResources(Me.mnuToolsTipoNumerazione, "mnuToolsTipoNumerazione")
        Me.mnuToolsTipoNumerazione.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNumeri123, Me.sep010, Me.mnuNumeriABCLower, Me.mnuNumeriABCUpper, Me.sep020, Me.mnuNumeriRomaUpper, Me.mnuNumeriRomaLower})
        Me.mnuToolsTipoNumerazione.Name = "mnuToolsTipoNumerazione"
        '
        'mnuNumeri123
        '
        resources.ApplyResources(Me.mnuNumeri123, "mnuNumeri123")
        Me.mnuNumeri123.Name = "mnuNumeri123"
        '
        'sep010
        '
        resources.ApplyResources(Me.sep010, "sep010")
        Me.sep010.Name = "sep010"
        '
        'mnuNumeriABCLower
        '
        resources.ApplyResources(Me.mnuNumeriABCLower, "mnuNumeriABCLower")
        Me.mnuNumeriABCLower.Name = "mnuNumeriABCLower"
        '
        'mnuNumeriABCUpper
        '
        resources.ApplyResources(Me.mnuNumeriABCUpper, "mnuNumeriABCUpper")
        Me.mnuNumeriABCUpper.Name = "mnuNumeriABCUpper"
        '
        'sep020
        '
        resources.ApplyResources(Me.sep020, "sep020")
        Me.sep020.Name = "sep020"
        '
        'mnuNumeriRomaUpper
        '
        resources.ApplyResources(Me.mnuNumeriRomaUpper, "mnuNumeriRomaUpper")
        Me.mnuNumeriRomaUpper.Name = "mnuNumeriRomaUpper"
        '
        'mnuNumeriRomaLower
        '
        resources.ApplyResources(Me.mnuNumeriRomaLower, "mnuNumeriRomaLower")
        Me.mnuNumeriRomaLower.Name = "mnuNumeriRomaLower"
        '
        'buTreeDown
        '
        resources.ApplyResources(Me.buTreeDown, "buTreeDown")
        Me.buTreeDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buTreeDown.Image = My.Resources.Resources.tbrDowns16
        Me.buTreeDown.Name = "buTreeDown"
        '
        'buTreeUp
        '
        resources.ApplyResources(Me.buTreeUp, "buTreeUp")
        Me.buTreeUp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buTreeUp.Image = My.Resources.Resources.tbrUps16
        Me.buTreeUp.Name = "buTreeUp"
        '
        'buTreeLeft
        '
        resources.ApplyResources(Me.buTreeLeft, "buTreeLeft")
        Me.buTreeLeft.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buTreeLeft.Image = My.Resources.Resources.tbrLefts16
        Me.buTreeLeft.Name = "buTreeLeft"
        '
        'buTreeRight
        '
        resources.ApplyResources(Me.buTreeRight, "buTreeRight")
        Me.buTreeRight.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buTreeRight.Image = My.Resources.Resources.tbrRights16
        Me.buTreeRight.Name = "buTreeRight"
        '
        'panOggetto
        '
        resources.ApplyResources(Me.panOggetto, "panOggetto")
        Me.errProv.SetError(Me.panOggetto, resources.GetString("panOggetto.Error"))
        Me.hlpProv.SetHelpKeyword(Me.panOggetto, resources.GetString("panOggetto.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.panOggetto, CType(resources.GetObject("panOggetto.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.panOggetto, resources.GetString("panOggetto.HelpString"))
        Me.errProv.SetIconAlignment(Me.panOggetto, CType(resources.GetObject("panOggetto.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.panOggetto, CType(resources.GetObject("panOggetto.IconPadding"), Integer))
        Me.panOggetto.Name = "panOggetto"
        '
        'panOggetto.Panel1
        '
        resources.ApplyResources(Me.panOggetto.Panel1, "panOggetto.Panel1")
        Me.panOggetto.Panel1.BackColor = System.Drawing.SystemColors.Window
        Me.panOggetto.Panel1.Controls.Add(Me.panAnteprimaNote)
        Me.errProv.SetError(Me.panOggetto.Panel1, resources.GetString("panOggetto.Panel1.Error"))
        Me.hlpProv.SetHelpKeyword(Me.panOggetto.Panel1, resources.GetString("panOggetto.Panel1.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.panOggetto.Panel1, CType(resources.GetObject("panOggetto.Panel1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.panOggetto.Panel1, resources.GetString("panOggetto.Panel1.HelpString"))
        Me.errProv.SetIconAlignment(Me.panOggetto.Panel1, CType(resources.GetObject("panOggetto.Panel1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.panOggetto.Panel1, CType(resources.GetObject("panOggetto.Panel1.IconPadding"), Integer))
        Me.hlpProv.SetShowHelp(Me.panOggetto.Panel1, CType(resources.GetObject("panOggetto.Panel1.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.panOggetto.Panel1, resources.GetString("panOggetto.Panel1.ToolTip"))
        '
        'panOggetto.Panel2
        '
        resources.ApplyResources(Me.panOggetto.Panel2, "panOggetto.Panel2")
        Me.panOggetto.Panel2.Controls.Add(Me.panEditor)
        Me.errProv.SetError(Me.panOggetto.Panel2, resources.GetString("panOggetto.Panel2.Error"))
        Me.hlpProv.SetHelpKeyword(Me.panOggetto.Panel2, resources.GetString("panOggetto.Panel2.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.panOggetto.Panel2, CType(resources.GetObject("panOggetto.Panel2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.panOggetto.Panel2, resources.GetString("panOggetto.Panel2.HelpString"))
        Me.errProv.SetIconAlignment(Me.panOggetto.Panel2, CType(resources.GetObject("panOggetto.Panel2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.panOggetto.Panel2, CType(resources.GetObject("panOggetto.Panel2.IconPadding"), Integer))
        Me.hlpProv.SetShowHelp(Me.panOggetto.Panel2, CType(resources.GetObject("panOggetto.Panel2.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.panOggetto.Panel2, resources.GetString("panOggetto.Panel2.ToolTip"))
        Me.hlpProv.SetShowHelp(Me.panOggetto, CType(resources.GetObject("panOggetto.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.panOggetto, resources.GetString("panOggetto.ToolTip"))
        '
        'panAnteprimaNote
        '
        resources.ApplyResources(Me.panAnteprimaNote, "panAnteprimaNote")
        Me.panAnteprimaNote.BackColor = System.Drawing.SystemColors.Control
        Me.panAnteprimaNote.Controls.Add(Me.comStato, 4, 0)
        Me.panAnteprimaNote.Controls.Add(Me.labStato, 3, 0)
        Me.panAnteprimaNote.Controls.Add(Me.comFormato, 1, 0)
        Me.panAnteprimaNote.Controls.Add(Me.labFormato, 0, 0)
        Me.panAnteprimaNote.Controls.Add(Me.panAnteprima, 0, 1)
        Me.panAnteprimaNote.Controls.Add(Me.panPictureMain, 2, 1)
        Me.errProv.SetError(Me.panAnteprimaNote, resources.GetString("panAnteprimaNote.Error"))
        Me.hlpProv.SetHelpKeyword(Me.panAnteprimaNote, resources.GetString("panAnteprimaNote.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.panAnteprimaNote, CType(resources.GetObject("panAnteprimaNote.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.panAnteprimaNote, resources.GetString("panAnteprimaNote.HelpString"))
        Me.errProv.SetIconAlignment(Me.panAnteprimaNote, CType(resources.GetObject("panAnteprimaNote.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.panAnteprimaNote, CType(resources.GetObject("panAnteprimaNote.IconPadding"), Integer))
        Me.panAnteprimaNote.Name = "panAnteprimaNote"
        Me.hlpProv.SetShowHelp(Me.panAnteprimaNote, CType(resources.GetObject("panAnteprimaNote.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.panAnteprimaNote, resources.GetString("panAnteprimaNote.ToolTip"))
        '
        'comStato
        '
        resources.ApplyResources(Me.comStato, "comStato")
        Me.comStato.BackColor = System.Drawing.SystemColors.Window
        Me.comStato.DisplayIconMember = Nothing
        Me.comStato.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.errProv.SetError(Me.comStato, resources.GetString("comStato.Error"))
        Me.comStato.FormattingEnabled = True
        Me.hlpProv.SetHelpKeyword(Me.comStato, resources.GetString("comStato.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.comStato, CType(resources.GetObject("comStato.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.comStato, resources.GetString("comStato.HelpString"))
        Me.errProv.SetIconAlignment(Me.comStato, CType(resources.GetObject("comStato.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.comStato, CType(resources.GetObject("comStato.IconPadding"), Integer))
        Me.comStato.ImageList = Nothing
        Me.comStato.Indent = 0
        Me.comStato.ItemHeight = 18
        Me.hlpProv.SetShowHelp(Me.comStato, CType(resources.GetObject("comStato.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.comStato, resources.GetString("comStato.ToolTip"))
        '
        'labStato
        '
        resources.ApplyResources(Me.labStato, "labStato")
        Me.labStato.BackColor = System.Drawing.SystemColors.Control
        Me.errProv.SetError(Me.labStato, resources.GetString("labStato.Error"))
        Me.hlpProv.SetHelpKeyword(Me.labStato, resources.GetString("labStato.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.labStato, CType(resources.GetObject("labStato.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.labStato, resources.GetString("labStato.HelpString"))
        Me.errProv.SetIconAlignment(Me.labStato, CType(resources.GetObject("labStato.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.labStato, CType(resources.GetObject("labStato.IconPadding"), Integer))
        Me.labStato.Name = "labStato"
        Me.hlpProv.SetShowHelp(Me.labStato, CType(resources.GetObject("labStato.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.labStato, resources.GetString("labStato.ToolTip"))
        '
        'comFormato
        '
        resources.ApplyResources(Me.comFormato, "comFormato")
        Me.comFormato.BackColor = System.Drawing.SystemColors.Window
        Me.panAnteprimaNote.SetColumnSpan(Me.comFormato, 2)
        Me.comFormato.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.comFormato.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.errProv.SetError(Me.comFormato, resources.GetString("comFormato.Error"))
        Me.comFormato.FormattingEnabled = True
        Me.hlpProv.SetHelpKeyword(Me.comFormato, resources.GetString("comFormato.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.comFormato, CType(resources.GetObject("comFormato.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.comFormato, resources.GetString("comFormato.HelpString"))
        Me.errProv.SetIconAlignment(Me.comFormato, CType(resources.GetObject("comFormato.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.comFormato, CType(resources.GetObject("comFormato.IconPadding"), Integer))
        Me.comFormato.ImageList = Nothing
        Me.comFormato.Indent = 0
        Me.comFormato.Name = "comFormato"
        Me.hlpProv.SetShowHelp(Me.comFormato, CType(resources.GetObject("comFormato.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.comFormato, resources.GetString("comFormato.ToolTip"))
        '
        'labFormato
        '
        resources.ApplyResources(Me.labFormato, "labFormato")
        Me.labFormato.BackColor = System.Drawing.SystemColors.Control
        Me.errProv.SetError(Me.labFormato, resources.GetString("labFormato.Error"))
        Me.hlpProv.SetHelpKeyword(Me.labFormato, resources.GetString("labFormato.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.labFormato, CType(resources.GetObject("labFormato.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.labFormato, resources.GetString("labFormato.HelpString"))
        Me.errProv.SetIconAlignment(Me.labFormato, CType(resources.GetObject("labFormato.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.labFormato, CType(resources.GetObject("labFormato.IconPadding"), Integer))
        Me.labFormato.Name = "labFormato"
        Me.hlpProv.SetShowHelp(Me.labFormato, CType(resources.GetObject("labFormato.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.labFormato, resources.GetString("labFormato.ToolTip"))
        '
        'panAnteprima
        '
        resources.ApplyResources(Me.panAnteprima, "panAnteprima")
        Me.panAnteprima.BackColor = System.Drawing.SystemColors.Window
        Me.panAnteprimaNote.SetColumnSpan(Me.panAnteprima, 2)
        Me.panAnteprima.Controls.Add(Me.picAnteprima)
        Me.errProv.SetError(Me.panAnteprima, resources.GetString("panAnteprima.Error"))
        Me.hlpProv.SetHelpKeyword(Me.panAnteprima, resources.GetString("panAnteprima.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.panAnteprima, CType(resources.GetObject("panAnteprima.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.panAnteprima, resources.GetString("panAnteprima.HelpString"))
        Me.errProv.SetIconAlignment(Me.panAnteprima, CType(resources.GetObject("panAnteprima.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.panAnteprima, CType(resources.GetObject("panAnteprima.IconPadding"), Integer))
        Me.panAnteprima.Name = "panAnteprima"
        Me.hlpProv.SetShowHelp(Me.panAnteprima, CType(resources.GetObject("panAnteprima.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.panAnteprima, resources.GetString("panAnteprima.ToolTip"))
        '
        'picAnteprima
        '
        resources.ApplyResources(Me.picAnteprima, "picAnteprima")
        Me.picAnteprima.Cursor = System.Windows.Forms.Cursors.Hand
        Me.errProv.SetError(Me.picAnteprima, resources.GetString("picAnteprima.Error"))
        Me.hlpProv.SetHelpKeyword(Me.picAnteprima, resources.GetString("picAnteprima.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.picAnteprima, CType(resources.GetObject("picAnteprima.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.picAnteprima, resources.GetString("picAnteprima.HelpString"))
        Me.errProv.SetIconAlignment(Me.picAnteprima, CType(resources.GetObject("picAnteprima.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.picAnteprima, CType(resources.GetObject("picAnteprima.IconPadding"), Integer))
        Me.picAnteprima.Name = "picAnteprima"
        Me.hlpProv.SetShowHelp(Me.picAnteprima, CType(resources.GetObject("picAnteprima.ShowHelp"), Boolean))
        Me.picAnteprima.TabStop = False
        Me.tipError.SetToolTip(Me.picAnteprima, resources.GetString("picAnteprima.ToolTip"))
        '
        'panPictureMain
        '
        resources.ApplyResources(Me.panPictureMain, "panPictureMain")
        Me.panAnteprimaNote.SetColumnSpan(Me.panPictureMain, 3)
        Me.panPictureMain.Controls.Add(Me.panPicture)
        Me.panPictureMain.Controls.Add(Me.barPicture)
        Me.errProv.SetError(Me.panPictureMain, resources.GetString("panPictureMain.Error"))
        Me.hlpProv.SetHelpKeyword(Me.panPictureMain, resources.GetString("panPictureMain.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.panPictureMain, CType(resources.GetObject("panPictureMain.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.panPictureMain, resources.GetString("panPictureMain.HelpString"))
        Me.errProv.SetIconAlignment(Me.panPictureMain, CType(resources.GetObject("panPictureMain.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.panPictureMain, CType(resources.GetObject("panPictureMain.IconPadding"), Integer))
        Me.panPictureMain.Name = "panPictureMain"
        Me.hlpProv.SetShowHelp(Me.panPictureMain, CType(resources.GetObject("panPictureMain.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.panPictureMain, resources.GetString("panPictureMain.ToolTip"))
        '
        'panPicture
        '
        resources.ApplyResources(Me.panPicture, "panPicture")
        Me.panPicture.BackColor = System.Drawing.SystemColors.Window
        Me.panPicture.Controls.Add(Me.picOggetto)
        Me.panPicture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.errProv.SetError(Me.panPicture, resources.GetString("panPicture.Error"))
        Me.hlpProv.SetHelpKeyword(Me.panPicture, resources.GetString("panPicture.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.panPicture, CType(resources.GetObject("panPicture.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.panPicture, resources.GetString("panPicture.HelpString"))
        Me.errProv.SetIconAlignment(Me.panPicture, CType(resources.GetObject("panPicture.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.panPicture, CType(resources.GetObject("panPicture.IconPadding"), Integer))
        Me.panPicture.Name = "panPicture"
        Me.hlpProv.SetShowHelp(Me.panPicture, CType(resources.GetObject("panPicture.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.panPicture, resources.GetString("panPicture.ToolTip"))
        '
        'picOggetto
        '
        resources.ApplyResources(Me.picOggetto, "picOggetto")
        Me.errProv.SetError(Me.picOggetto, resources.GetString("picOggetto.Error"))
        Me.hlpProv.SetHelpKeyword(Me.picOggetto, resources.GetString("picOggetto.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.picOggetto, CType(resources.GetObject("picOggetto.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.picOggetto, resources.GetString("picOggetto.HelpString"))
        Me.errProv.SetIconAlignment(Me.picOggetto, CType(resources.GetObject("picOggetto.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.picOggetto, CType(resources.GetObject("picOggetto.IconPadding"), Integer))
        Me.picOggetto.Name = "picOggetto"
        Me.hlpProv.SetShowHelp(Me.picOggetto, CType(resources.GetObject("picOggetto.ShowHelp"), Boolean))
        Me.picOggetto.TabStop = False
        Me.tipError.SetToolTip(Me.picOggetto, resources.GetString("picOggetto.ToolTip"))
        '
        'barPicture
        '
        resources.ApplyResources(Me.barPicture, "barPicture")
        Me.errProv.SetError(Me.barPicture, resources.GetString("barPicture.Error"))
        Me.hlpProv.SetHelpKeyword(Me.barPicture, resources.GetString("barPicture.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.barPicture, CType(resources.GetObject("barPicture.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.barPicture, resources.GetString("barPicture.HelpString"))
        Me.errProv.SetIconAlignment(Me.barPicture, CType(resources.GetObject("barPicture.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.barPicture, CType(resources.GetObject("barPicture.IconPadding"), Integer))
        Me.barPicture.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buPictureChange, Me.buPictureSave, Me.sepPicture001, Me.buPictureDelete, Me.sepPicture002, Me.buPicturePreview})
        Me.barPicture.Name = "barPicture"
        Me.hlpProv.SetShowHelp(Me.barPicture, CType(resources.GetObject("barPicture.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.barPicture, resources.GetString("barPicture.ToolTip"))
        '
        'buPictureChange
        '
        resources.ApplyResources(Me.buPictureChange, "buPictureChange")
        Me.buPictureChange.Image = My.Resources.Resources.tbrNewResources16
        Me.buPictureChange.Name = "buPictureChange"
        '
        'buPictureSave
        '
        resources.ApplyResources(Me.buPictureSave, "buPictureSave")
        Me.buPictureSave.Image = My.Resources.Resources.tbrSaves16
        Me.buPictureSave.Name = "buPictureSave"
        '
        'sepPicture001
        '
        resources.ApplyResources(Me.sepPicture001, "sepPicture001")
        Me.sepPicture001.Name = "sepPicture001"
        '
        'buPictureDelete
        '
        resources.ApplyResources(Me.buPictureDelete, "buPictureDelete")
        Me.buPictureDelete.Image = My.Resources.Resources.tbrDelPictures16
        Me.buPictureDelete.Name = "buPictureDelete"
        '
        'sepPicture002
        '
        resources.ApplyResources(Me.sepPicture002, "sepPicture002")
        Me.sepPicture002.Name = "sepPicture002"
        '
        'buPicturePreview
        '
        resources.ApplyResources(Me.buPicturePreview, "buPicturePreview")
        Me.buPicturePreview.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPicturePreviewChange, Me.mnuPicturePreviewDefault})
        Me.buPicturePreview.Image = My.Resources.Resources.tbrPicturePreviews16
        Me.buPicturePreview.Name = "buPicturePreview"
        '
        'mnuPicturePreviewChange
        '
        resources.ApplyResources(Me.mnuPicturePreviewChange, "mnuPicturePreviewChange")
        Me.mnuPicturePreviewChange.Image = My.Resources.Resources.tbrOpenFs16
        Me.mnuPicturePreviewChange.Name = "mnuPicturePreviewChange"
        '
        'mnuPicturePreviewDefault
        '
        resources.ApplyResources(Me.mnuPicturePreviewDefault, "mnuPicturePreviewDefault")
        Me.mnuPicturePreviewDefault.Name = "mnuPicturePreviewDefault"
        '
        'panEditor
        '
        resources.ApplyResources(Me.panEditor, "panEditor")
        Me.panEditor.BackColor = System.Drawing.SystemColors.Control
        Me.errProv.SetError(Me.panEditor, resources.GetString("panEditor.Error"))
        Me.hlpProv.SetHelpKeyword(Me.panEditor, resources.GetString("panEditor.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.panEditor, CType(resources.GetObject("panEditor.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.panEditor, resources.GetString("panEditor.HelpString"))
        Me.errProv.SetIconAlignment(Me.panEditor, CType(resources.GetObject("panEditor.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.panEditor, CType(resources.GetObject("panEditor.IconPadding"), Integer))
        Me.panEditor.Name = "panEditor"
        Me.hlpProv.SetShowHelp(Me.panEditor, CType(resources.GetObject("panEditor.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.panEditor, resources.GetString("panEditor.ToolTip"))
        '
        'barTitolo
        '
        resources.ApplyResources(Me.barTitolo, "barTitolo")
        Me.errProv.SetError(Me.barTitolo, resources.GetString("barTitolo.Error"))
        Me.hlpProv.SetHelpKeyword(Me.barTitolo, resources.GetString("barTitolo.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.barTitolo, CType(resources.GetObject("barTitolo.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.barTitolo, resources.GetString("barTitolo.HelpString"))
        Me.errProv.SetIconAlignment(Me.barTitolo, CType(resources.GetObject("barTitolo.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.barTitolo, CType(resources.GetObject("barTitolo.IconPadding"), Integer))
        Me.barTitolo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.labCodice, Me.txtCodice, Me.labTitolo, Me.txtTitolo})
        Me.barTitolo.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.barTitolo.Name = "barTitolo"
        Me.hlpProv.SetShowHelp(Me.barTitolo, CType(resources.GetObject("barTitolo.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.barTitolo, resources.GetString("barTitolo.ToolTip"))
        '
        'labCodice
        '
        resources.ApplyResources(Me.labCodice, "labCodice")
        Me.labCodice.Name = "labCodice"
        Me.labCodice.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        '
        'txtCodice
        '
        resources.ApplyResources(Me.txtCodice, "txtCodice")
        Me.txtCodice.Name = "txtCodice"
        Me.txtCodice.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        '
        'labTitolo
        '
        resources.ApplyResources(Me.labTitolo, "labTitolo")
        Me.labTitolo.Name = "labTitolo"
        Me.labTitolo.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        '
        'txtTitolo
        '
        resources.ApplyResources(Me.txtTitolo, "txtTitolo")
        Me.txtTitolo.Name = "txtTitolo"
        Me.txtTitolo.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        '
        'diaOpen
        '
        resources.ApplyResources(Me.diaOpen, "diaOpen")
        '
        'bsLocaleStato2
        '
        Me.bsLocaleStato2.AllowNew = False
        '
        'frmDocCartello
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panMain)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DockAreas = CType((((((Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.Float Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockLeft) _
            Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockRight) _
            Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockTop) _
            Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockBottom) _
            Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.Document), Jallavik.Framework.UI.DockingSuite.Docking.DockAreas)
        Me.EnableControls = False
        Me.hlpProv.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.Name = "frmDocCartello"
        Me.hlpProv.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.ShowHint = Jallavik.Framework.UI.DockingSuite.Docking.DockState.Unknown
        Me.tipError.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.Controls.SetChildIndex(Me.panMain, 0)
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.Panel1.ResumeLayout(False)
        Me.panMain.Panel1.PerformLayout()
        Me.panMain.Panel2.ResumeLayout(False)
        Me.panMain.Panel2.PerformLayout()
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.panStruttura.ResumeLayout(False)
        Me.panStruttura.PerformLayout()
        Me.barStruttura.ResumeLayout(False)
        Me.barStruttura.PerformLayout()
        Me.panOggetto.Panel1.ResumeLayout(False)
        Me.panOggetto.Panel1.PerformLayout()
        Me.panOggetto.Panel2.ResumeLayout(False)
        CType(Me.panOggetto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panOggetto.ResumeLayout(False)
        Me.panAnteprimaNote.ResumeLayout(False)
        Me.panAnteprimaNote.PerformLayout()
        Me.panAnteprima.ResumeLayout(False)
        CType(Me.picAnteprima, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panPictureMain.ResumeLayout(False)
        Me.panPictureMain.PerformLayout()
        Me.panPicture.ResumeLayout(False)
        Me.panPicture.PerformLayout()
        CType(Me.picOggetto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.barPicture.ResumeLayout(False)
        Me.barPicture.PerformLayout()
        Me.barTitolo.ResumeLayout(False)
        Me.barTitolo.PerformLayout()
        CType(Me.bsLocaleStato, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsLocaleStato2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsRiepilogoRaccolte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
