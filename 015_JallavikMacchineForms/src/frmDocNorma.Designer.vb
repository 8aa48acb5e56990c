<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocNorma
    Inherits Jallavik.Macchine.Core.WinManager.Forms.frmDoc

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDocNorma))
        Me.panMain = New System.Windows.Forms.SplitContainer()
        Me.tvStruttura = New System.Windows.Forms.TreeView()
        Me.barStruttura = New System.Windows.Forms.ToolStrip()
        Me.buTreeNew = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuNewCapitoloAfter = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewCapitoloInto = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewCapitoloBefore = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewSep001 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuNewRequisitoAfter = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewRequisitoInto = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewRequisitoBefore = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewSep002 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuNewAva = New System.Windows.Forms.ToolStripMenuItem()
        Me.buTreeTools = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuToolsOrdina = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolSep001 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuToolsCapitoloFlag = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsRequisitoFlag = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolSep002 = New System.Windows.Forms.ToolStripSeparator()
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
        Me.panRequisito = New System.Windows.Forms.TableLayoutPanel()
        Me.panEditor = New System.Windows.Forms.Panel()
        Me.labCEN = New System.Windows.Forms.Label()
        Me.labNormeA = New System.Windows.Forms.Label()
        Me.txtNormeA = New System.Windows.Forms.TextBox()
        Me.labNorme = New System.Windows.Forms.Label()
        Me.txtNormeRiferimento = New System.Windows.Forms.TextBox()
        Me.labNormeC = New System.Windows.Forms.Label()
        Me.txtNormeC = New System.Windows.Forms.TextBox()
        Me.labCenelec = New System.Windows.Forms.Label()
        Me.labAltro = New System.Windows.Forms.Label()
        Me.txtNormeCENELEC = New System.Windows.Forms.TextBox()
        Me.barTitolo = New System.Windows.Forms.ToolStrip()
        Me.labCodice = New System.Windows.Forms.ToolStripLabel()
        Me.txtCodice = New System.Windows.Forms.ToolStripTextBox()
        Me.labTitolo = New System.Windows.Forms.ToolStripLabel()
        Me.txtTitolo = New System.Windows.Forms.ToolStripTextBox()
        Me.il16 = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.Panel1.SuspendLayout()
        Me.panMain.Panel2.SuspendLayout()
        Me.panMain.SuspendLayout()
        Me.barStruttura.SuspendLayout()
        Me.panRequisito.SuspendLayout()
        Me.barTitolo.SuspendLayout()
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
        Me.errProv.SetError(Me.panMain, "")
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
        Me.panMain.Panel1.Controls.Add(Me.tvStruttura)
        Me.panMain.Panel1.Controls.Add(Me.barStruttura)
        Me.errProv.SetError(Me.panMain.Panel1, "")
        Me.hlpProv.SetHelpKeyword(Me.panMain.Panel1, resources.GetString("panMain.Panel1.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.panMain.Panel1, CType(resources.GetObject("panMain.Panel1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.panMain.Panel1, resources.GetString("panMain.Panel1.HelpString"))
        Me.errProv.SetIconAlignment(Me.panMain.Panel1, CType(resources.GetObject("panMain.Panel1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.panMain.Panel1, CType(resources.GetObject("panMain.Panel1.IconPadding"), Integer))
        Me.hlpProv.SetShowHelp(Me.panMain.Panel1, CType(resources.GetObject("panMain.Panel1.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.panMain.Panel1, "")
        '
        'panMain.Panel2
        '
        resources.ApplyResources(Me.panMain.Panel2, "panMain.Panel2")
        Me.panMain.Panel2.Controls.Add(Me.panRequisito)
        Me.panMain.Panel2.Controls.Add(Me.barTitolo)
        Me.errProv.SetError(Me.panMain.Panel2, "")
        Me.hlpProv.SetHelpKeyword(Me.panMain.Panel2, resources.GetString("panMain.Panel2.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.panMain.Panel2, CType(resources.GetObject("panMain.Panel2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.panMain.Panel2, resources.GetString("panMain.Panel2.HelpString"))
        Me.errProv.SetIconAlignment(Me.panMain.Panel2, CType(resources.GetObject("panMain.Panel2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.panMain.Panel2, CType(resources.GetObject("panMain.Panel2.IconPadding"), Integer))
        Me.hlpProv.SetShowHelp(Me.panMain.Panel2, CType(resources.GetObject("panMain.Panel2.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.panMain.Panel2, "")
        Me.hlpProv.SetShowHelp(Me.panMain, CType(resources.GetObject("panMain.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.panMain, "")
        '
        'tvStruttura
        '
        resources.ApplyResources(Me.tvStruttura, "tvStruttura")
        Me.tvStruttura.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.errProv.SetError(Me.tvStruttura, "")
        Me.hlpProv.SetHelpKeyword(Me.tvStruttura, resources.GetString("tvStruttura.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.tvStruttura, CType(resources.GetObject("tvStruttura.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.tvStruttura, resources.GetString("tvStruttura.HelpString"))
        Me.tvStruttura.HideSelection = False
        Me.errProv.SetIconAlignment(Me.tvStruttura, CType(resources.GetObject("tvStruttura.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.tvStruttura, CType(resources.GetObject("tvStruttura.IconPadding"), Integer))
        Me.tvStruttura.ImageKey = ""
        Me.tvStruttura.ItemHeight = 18
        Me.tvStruttura.Name = "tvStruttura"
        Me.tvStruttura.SelectedImageKey = ""
        Me.hlpProv.SetShowHelp(Me.tvStruttura, CType(resources.GetObject("tvStruttura.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.tvStruttura, "")
        '
        'barStruttura
        '
        resources.ApplyResources(Me.barStruttura, "barStruttura")
        Me.errProv.SetError(Me.barStruttura, "")
        Me.hlpProv.SetHelpKeyword(Me.barStruttura, resources.GetString("barStruttura.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.barStruttura, CType(resources.GetObject("barStruttura.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.barStruttura, resources.GetString("barStruttura.HelpString"))
        Me.errProv.SetIconAlignment(Me.barStruttura, CType(resources.GetObject("barStruttura.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.barStruttura, CType(resources.GetObject("barStruttura.IconPadding"), Integer))
        Me.barStruttura.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buTreeNew, Me.buTreeTools, Me.buTreeDown, Me.buTreeUp, Me.buTreeLeft, Me.buTreeRight})
        Me.barStruttura.Name = "barStruttura"
        Me.hlpProv.SetShowHelp(Me.barStruttura, CType(resources.GetObject("barStruttura.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.barStruttura, "")
        '
        'buTreeNew
        '
        resources.ApplyResources(Me.buTreeNew, "buTreeNew")
        Me.buTreeNew.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNewCapitoloAfter, Me.mnuNewCapitoloInto, Me.mnuNewCapitoloBefore, Me.mnuNewSep001, Me.mnuNewRequisitoAfter, Me.mnuNewRequisitoInto, Me.mnuNewRequisitoBefore, Me.mnuNewSep002, Me.mnuNewAva})
        Me.buTreeNew.Image = My.Resources.Resources.tbrAdds16
        Me.buTreeNew.Name = "buTreeNew"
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
        'mnuNewRequisitoAfter
        '
        resources.ApplyResources(Me.mnuNewRequisitoAfter, "mnuNewRequisitoAfter")
        Me.mnuNewRequisitoAfter.Name = "mnuNewRequisitoAfter"
        '
        'mnuNewRequisitoInto
        '
        resources.ApplyResources(Me.mnuNewRequisitoInto, "mnuNewRequisitoInto")
        Me.mnuNewRequisitoInto.Name = "mnuNewRequisitoInto"
        '
        'mnuNewRequisitoBefore
        '
        resources.ApplyResources(Me.mnuNewRequisitoBefore, "mnuNewRequisitoBefore")
        Me.mnuNewRequisitoBefore.Name = "mnuNewRequisitoBefore"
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
        Me.buTreeTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolsOrdina, Me.mnuToolSep001, Me.mnuToolsCapitoloFlag, Me.mnuToolsRequisitoFlag, Me.mnuToolSep002, Me.mnuToolsTipoNumerazione})
        Me.buTreeTools.Image = My.Resources.Resources.tbrToolAdms16
        Me.buTreeTools.Name = "buTreeTools"
        '
        'mnuToolsOrdina
        '
        resources.ApplyResources(Me.mnuToolsOrdina, "mnuToolsOrdina")
        Me.mnuToolsOrdina.Name = "mnuToolsOrdina"
        '
        'mnuToolSep001
        '
        resources.ApplyResources(Me.mnuToolSep001, "mnuToolSep001")
        Me.mnuToolSep001.Name = "mnuToolSep001"
        '
        'mnuToolsCapitoloFlag
        '
        resources.ApplyResources(Me.mnuToolsCapitoloFlag, "mnuToolsCapitoloFlag")
        Me.mnuToolsCapitoloFlag.Checked = True
        Me.mnuToolsCapitoloFlag.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuToolsCapitoloFlag.Name = "mnuToolsCapitoloFlag"
        '
        'mnuToolsRequisitoFlag
        '
        resources.ApplyResources(Me.mnuToolsRequisitoFlag, "mnuToolsRequisitoFlag")
        Me.mnuToolsRequisitoFlag.Name = "mnuToolsRequisitoFlag"
        '
        'mnuToolSep002
        '
        resources.ApplyResources(Me.mnuToolSep002, "mnuToolSep002")
        Me.mnuToolSep002.Name = "mnuToolSep002"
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
        'panRequisito
        '
        resources.ApplyResources(Me.panRequisito, "panRequisito")
        Me.panRequisito.Controls.Add(Me.panEditor, 0, 0)
        Me.panRequisito.Controls.Add(Me.labCEN, 0, 1)
        Me.panRequisito.Controls.Add(Me.labNormeA, 0, 2)
        Me.panRequisito.Controls.Add(Me.txtNormeA, 1, 2)
        Me.panRequisito.Controls.Add(Me.labNorme, 0, 3)
        Me.panRequisito.Controls.Add(Me.txtNormeRiferimento, 1, 3)
        Me.panRequisito.Controls.Add(Me.labNormeC, 0, 4)
        Me.panRequisito.Controls.Add(Me.txtNormeC, 1, 4)
        Me.panRequisito.Controls.Add(Me.labCenelec, 0, 5)
        Me.panRequisito.Controls.Add(Me.labAltro, 0, 6)
        Me.panRequisito.Controls.Add(Me.txtNormeCENELEC, 1, 6)
        Me.errProv.SetError(Me.panRequisito, "")
        Me.hlpProv.SetHelpKeyword(Me.panRequisito, resources.GetString("panRequisito.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.panRequisito, CType(resources.GetObject("panRequisito.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.panRequisito, resources.GetString("panRequisito.HelpString"))
        Me.errProv.SetIconAlignment(Me.panRequisito, CType(resources.GetObject("panRequisito.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.panRequisito, CType(resources.GetObject("panRequisito.IconPadding"), Integer))
        Me.panRequisito.Name = "panRequisito"
        Me.hlpProv.SetShowHelp(Me.panRequisito, CType(resources.GetObject("panRequisito.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.panRequisito, "")
        '
        'panEditor
        '
        resources.ApplyResources(Me.panEditor, "panEditor")
        Me.panRequisito.SetColumnSpan(Me.panEditor, 2)
        Me.errProv.SetError(Me.panEditor, "")
        Me.hlpProv.SetHelpKeyword(Me.panEditor, resources.GetString("panEditor.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.panEditor, CType(resources.GetObject("panEditor.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.panEditor, resources.GetString("panEditor.HelpString"))
        Me.errProv.SetIconAlignment(Me.panEditor, CType(resources.GetObject("panEditor.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.panEditor, CType(resources.GetObject("panEditor.IconPadding"), Integer))
        Me.panEditor.Name = "panEditor"
        Me.hlpProv.SetShowHelp(Me.panEditor, CType(resources.GetObject("panEditor.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.panEditor, "")
        '
        'labCEN
        '
        resources.ApplyResources(Me.labCEN, "labCEN")
        Me.labCEN.BackColor = System.Drawing.SystemColors.Window
        Me.panRequisito.SetColumnSpan(Me.labCEN, 2)
        Me.errProv.SetError(Me.labCEN, "")
        Me.hlpProv.SetHelpKeyword(Me.labCEN, resources.GetString("labCEN.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.labCEN, CType(resources.GetObject("labCEN.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.labCEN, resources.GetString("labCEN.HelpString"))
        Me.errProv.SetIconAlignment(Me.labCEN, CType(resources.GetObject("labCEN.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.labCEN, CType(resources.GetObject("labCEN.IconPadding"), Integer))
        Me.labCEN.ImageKey = ""
        Me.labCEN.Name = "labCEN"
        Me.tipError.SetToolTip(Me.labCEN, "")
        '
        'labNormeA
        '
        resources.ApplyResources(Me.labNormeA, "labNormeA")
        Me.labNormeA.BackColor = System.Drawing.SystemColors.Window
        Me.errProv.SetError(Me.labNormeA, "")
        Me.hlpProv.SetHelpKeyword(Me.labNormeA, resources.GetString("labNormeA.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.labNormeA, CType(resources.GetObject("labNormeA.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.labNormeA, resources.GetString("labNormeA.HelpString"))
        Me.errProv.SetIconAlignment(Me.labNormeA, CType(resources.GetObject("labNormeA.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.labNormeA, CType(resources.GetObject("labNormeA.IconPadding"), Integer))
        Me.labNormeA.ImageKey = ""
        Me.labNormeA.Name = "labNormeA"
        Me.hlpProv.SetShowHelp(Me.labNormeA, CType(resources.GetObject("labNormeA.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.labNormeA, "")
        '
        'txtNormeA
        '
        resources.ApplyResources(Me.txtNormeA, "txtNormeA")
        Me.txtNormeA.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.errProv.SetError(Me.txtNormeA, "")
        Me.hlpProv.SetHelpKeyword(Me.txtNormeA, resources.GetString("txtNormeA.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.txtNormeA, CType(resources.GetObject("txtNormeA.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.txtNormeA, resources.GetString("txtNormeA.HelpString"))
        Me.errProv.SetIconAlignment(Me.txtNormeA, CType(resources.GetObject("txtNormeA.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.txtNormeA, CType(resources.GetObject("txtNormeA.IconPadding"), Integer))
        Me.txtNormeA.Name = "txtNormeA"
        Me.hlpProv.SetShowHelp(Me.txtNormeA, CType(resources.GetObject("txtNormeA.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.txtNormeA, "")
        '
        'labNorme
        '
        resources.ApplyResources(Me.labNorme, "labNorme")
        Me.labNorme.BackColor = System.Drawing.SystemColors.Window
        Me.errProv.SetError(Me.labNorme, "")
        Me.hlpProv.SetHelpKeyword(Me.labNorme, resources.GetString("labNorme.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.labNorme, CType(resources.GetObject("labNorme.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.labNorme, resources.GetString("labNorme.HelpString"))
        Me.errProv.SetIconAlignment(Me.labNorme, CType(resources.GetObject("labNorme.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.labNorme, CType(resources.GetObject("labNorme.IconPadding"), Integer))
        Me.labNorme.ImageKey = ""
        Me.labNorme.Name = "labNorme"
        Me.hlpProv.SetShowHelp(Me.labNorme, CType(resources.GetObject("labNorme.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.labNorme, "")
        '
        'txtNormeRiferimento
        '
        resources.ApplyResources(Me.txtNormeRiferimento, "txtNorme")
        Me.txtNormeRiferimento.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.errProv.SetError(Me.txtNormeRiferimento, "")
        Me.hlpProv.SetHelpKeyword(Me.txtNormeRiferimento, resources.GetString("txtNorme.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.txtNormeRiferimento, CType(resources.GetObject("txtNorme.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.txtNormeRiferimento, resources.GetString("txtNorme.HelpString"))
        Me.errProv.SetIconAlignment(Me.txtNormeRiferimento, CType(resources.GetObject("txtNorme.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.txtNormeRiferimento, CType(resources.GetObject("txtNorme.IconPadding"), Integer))
        Me.txtNormeRiferimento.Name = "txtNorme"
        Me.hlpProv.SetShowHelp(Me.txtNormeRiferimento, CType(resources.GetObject("txtNorme.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.txtNormeRiferimento, "")
        '
        'labNormeC
        '
        resources.ApplyResources(Me.labNormeC, "labNormeC")
        Me.labNormeC.BackColor = System.Drawing.SystemColors.Window
        Me.errProv.SetError(Me.labNormeC, "")
        Me.hlpProv.SetHelpKeyword(Me.labNormeC, resources.GetString("labNormeC.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.labNormeC, CType(resources.GetObject("labNormeC.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.labNormeC, resources.GetString("labNormeC.HelpString"))
        Me.errProv.SetIconAlignment(Me.labNormeC, CType(resources.GetObject("labNormeC.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.labNormeC, CType(resources.GetObject("labNormeC.IconPadding"), Integer))
        Me.labNormeC.ImageKey = ""
        Me.labNormeC.Name = "labNormeC"
        Me.hlpProv.SetShowHelp(Me.labNormeC, CType(resources.GetObject("labNormeC.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.labNormeC, "")
        '
        'txtNormeC
        '
        resources.ApplyResources(Me.txtNormeC, "txtNormeC")
        Me.txtNormeC.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.errProv.SetError(Me.txtNormeC, "")
        Me.hlpProv.SetHelpKeyword(Me.txtNormeC, resources.GetString("txtNormeC.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.txtNormeC, CType(resources.GetObject("txtNormeC.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.txtNormeC, resources.GetString("txtNormeC.HelpString"))
        Me.errProv.SetIconAlignment(Me.txtNormeC, CType(resources.GetObject("txtNormeC.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.txtNormeC, CType(resources.GetObject("txtNormeC.IconPadding"), Integer))
        Me.txtNormeC.Name = "txtNormeC"
        Me.hlpProv.SetShowHelp(Me.txtNormeC, CType(resources.GetObject("txtNormeC.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.txtNormeC, "")
        '
        'labCenelec
        '
        resources.ApplyResources(Me.labCenelec, "labCenelec")
        Me.labCenelec.BackColor = System.Drawing.SystemColors.Window
        Me.panRequisito.SetColumnSpan(Me.labCenelec, 2)
        Me.errProv.SetError(Me.labCenelec, "")
        Me.hlpProv.SetHelpKeyword(Me.labCenelec, resources.GetString("labCenelec.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.labCenelec, CType(resources.GetObject("labCenelec.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.labCenelec, resources.GetString("labCenelec.HelpString"))
        Me.errProv.SetIconAlignment(Me.labCenelec, CType(resources.GetObject("labCenelec.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.labCenelec, CType(resources.GetObject("labCenelec.IconPadding"), Integer))
        Me.labCenelec.ImageKey = ""
        Me.labCenelec.Name = "labCenelec"
        Me.hlpProv.SetShowHelp(Me.labCenelec, CType(resources.GetObject("labCenelec.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.labCenelec, "")
        '
        'labAltro
        '
        resources.ApplyResources(Me.labAltro, "labAltro")
        Me.labAltro.BackColor = System.Drawing.SystemColors.Window
        Me.errProv.SetError(Me.labAltro, "")
        Me.hlpProv.SetHelpKeyword(Me.labAltro, resources.GetString("labAltro.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.labAltro, CType(resources.GetObject("labAltro.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.labAltro, resources.GetString("labAltro.HelpString"))
        Me.errProv.SetIconAlignment(Me.labAltro, CType(resources.GetObject("labAltro.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.labAltro, CType(resources.GetObject("labAltro.IconPadding"), Integer))
        Me.labAltro.ImageKey = ""
        Me.labAltro.Name = "labAltro"
        Me.hlpProv.SetShowHelp(Me.labAltro, CType(resources.GetObject("labAltro.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.labAltro, "")
        '
        'txtNormeCENELEC
        '
        resources.ApplyResources(Me.txtNormeCENELEC, "txtAltro")
        Me.txtNormeCENELEC.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.errProv.SetError(Me.txtNormeCENELEC, "")
        Me.hlpProv.SetHelpKeyword(Me.txtNormeCENELEC, resources.GetString("txtAltro.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.txtNormeCENELEC, CType(resources.GetObject("txtAltro.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.txtNormeCENELEC, resources.GetString("txtAltro.HelpString"))
        Me.errProv.SetIconAlignment(Me.txtNormeCENELEC, CType(resources.GetObject("txtAltro.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.txtNormeCENELEC, CType(resources.GetObject("txtAltro.IconPadding"), Integer))
        Me.txtNormeCENELEC.Name = "txtAltro"
        Me.hlpProv.SetShowHelp(Me.txtNormeCENELEC, CType(resources.GetObject("txtAltro.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.txtNormeCENELEC, "")
        '
        'barTitolo
        '
        resources.ApplyResources(Me.barTitolo, "barTitolo")
        Me.errProv.SetError(Me.barTitolo, "")
        Me.hlpProv.SetHelpKeyword(Me.barTitolo, resources.GetString("barTitolo.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.barTitolo, CType(resources.GetObject("barTitolo.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.barTitolo, resources.GetString("barTitolo.HelpString"))
        Me.errProv.SetIconAlignment(Me.barTitolo, CType(resources.GetObject("barTitolo.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.barTitolo, CType(resources.GetObject("barTitolo.IconPadding"), Integer))
        Me.barTitolo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.labCodice, Me.txtCodice, Me.labTitolo, Me.txtTitolo})
        Me.barTitolo.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.barTitolo.Name = "barTitolo"
        Me.hlpProv.SetShowHelp(Me.barTitolo, CType(resources.GetObject("barTitolo.ShowHelp"), Boolean))
        Me.tipError.SetToolTip(Me.barTitolo, "")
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
        Me.txtCodice.Text = ""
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
        Me.txtTitolo.Text = ""
        '
        'il16
        '
        Me.il16.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        resources.ApplyResources(Me.il16, "il16")
        Me.il16.TransparentColor = System.Drawing.Color.Transparent
        '
        'frmDocNorma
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
        Me.Name = "frmDocNorma"
        Me.hlpProv.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.ShowHint = Jallavik.Framework.UI.DockingSuite.Docking.DockState.Unknown
        Me.TabText = "frmDocNorma"
        Me.tipError.SetToolTip(Me, "")
        Me.Controls.SetChildIndex(Me.panMain, 0)
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.Panel1.ResumeLayout(False)
        Me.panMain.Panel1.PerformLayout()
        Me.panMain.Panel2.ResumeLayout(False)
        Me.panMain.Panel2.PerformLayout()
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.barStruttura.ResumeLayout(False)
        Me.barStruttura.PerformLayout()
        Me.panRequisito.ResumeLayout(False)
        Me.panRequisito.PerformLayout()
        Me.barTitolo.ResumeLayout(False)
        Me.barTitolo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents panMain As System.Windows.Forms.SplitContainer
    Friend WithEvents tvStruttura As System.Windows.Forms.TreeView
    Friend WithEvents barStruttura As System.Windows.Forms.ToolStrip
    Friend WithEvents buTreeLeft As System.Windows.Forms.ToolStripButton
    Friend WithEvents buTreeUp As System.Windows.Forms.ToolStripButton
    Friend WithEvents buTreeDown As System.Windows.Forms.ToolStripButton
    Friend WithEvents buTreeRight As System.Windows.Forms.ToolStripButton
    Friend WithEvents sepTree001 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents barTitolo As System.Windows.Forms.ToolStrip
    Friend WithEvents labCodice As System.Windows.Forms.ToolStripLabel
    Friend WithEvents txtCodice As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents labTitolo As System.Windows.Forms.ToolStripLabel
    Friend WithEvents txtTitolo As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents panEditor As System.Windows.Forms.Panel
    Friend WithEvents il16 As System.Windows.Forms.ImageList
    Friend WithEvents buTreeTools As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuToolsOrdina As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolSep001 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuToolsCapitoloFlag As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsRequisitoFlag As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolSep002 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuToolsTipoNumerazione As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNumeri123 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sep010 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuNumeriABCLower As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNumeriABCUpper As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNumeriRomaUpper As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sep020 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuNumeriRomaLower As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents buTreeNew As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents mnuNewCapitoloAfter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewCapitoloInto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewCapitoloBefore As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewSep001 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuNewRequisitoAfter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewRequisitoInto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewRequisitoBefore As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewSep002 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuNewAva As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents panRequisito As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labNorme As System.Windows.Forms.Label
    Friend WithEvents txtNormeRiferimento As System.Windows.Forms.TextBox
    Friend WithEvents labNormeC As System.Windows.Forms.Label
    Friend WithEvents labNormeA As System.Windows.Forms.Label
    Friend WithEvents labAltro As System.Windows.Forms.Label
    Friend WithEvents txtNormeA As System.Windows.Forms.TextBox
    Friend WithEvents txtNormeCENELEC As System.Windows.Forms.TextBox
    Friend WithEvents txtNormeC As System.Windows.Forms.TextBox
    Friend WithEvents labCEN As System.Windows.Forms.Label
    Friend WithEvents labCenelec As System.Windows.Forms.Label

End Class
