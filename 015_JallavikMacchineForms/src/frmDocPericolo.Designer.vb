<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocPericolo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDocPericolo))
        Me.panMain = New System.Windows.Forms.SplitContainer
        Me.tvStruttura = New System.Windows.Forms.TreeView
        Me.barRaccolta = New System.Windows.Forms.ToolStrip
        Me.labRaccolta = New System.Windows.Forms.ToolStripLabel
        Me.barStruttura = New System.Windows.Forms.ToolStrip
        Me.buTreeNew = New System.Windows.Forms.ToolStripDropDownButton
        Me.mnuNewRaccolta = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNewSep000 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuNewCapitoloAfter = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNewCapitoloInto = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNewCapitoloBefore = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNewSep001 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuNewPericoloAfter = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNewPericoloInto = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNewPericoloBefore = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNewSep002 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuNewAva = New System.Windows.Forms.ToolStripMenuItem
        Me.buTreeTools = New System.Windows.Forms.ToolStripDropDownButton
        Me.mnuToolsOrdina = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToolSep001 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuToolsChangeFormato = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToolsChangeStato = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToolsMoveTo = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToolsMoveToNewRaccolta = New System.Windows.Forms.ToolStripMenuItem
        Me.sepTools003 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuToolSep002 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuToolsTipoNumerazione = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNumeri123 = New System.Windows.Forms.ToolStripMenuItem
        Me.sep010 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuNumeriABCLower = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNumeriABCUpper = New System.Windows.Forms.ToolStripMenuItem
        Me.sep020 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuNumeriRomaUpper = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNumeriRomaLower = New System.Windows.Forms.ToolStripMenuItem
        Me.buTreeDown = New System.Windows.Forms.ToolStripButton
        Me.buTreeUp = New System.Windows.Forms.ToolStripButton
        Me.buTreeLeft = New System.Windows.Forms.ToolStripButton
        Me.buTreeRight = New System.Windows.Forms.ToolStripButton
        Me.panEditor = New System.Windows.Forms.Panel
        Me.barTipo = New System.Windows.Forms.ToolStrip
        Me.labTipo = New System.Windows.Forms.ToolStripLabel
        Me.labStato = New System.Windows.Forms.ToolStripLabel
        Me.barTitolo = New System.Windows.Forms.ToolStrip
        Me.labCodice = New System.Windows.Forms.ToolStripLabel
        Me.txtCodice = New System.Windows.Forms.ToolStripTextBox
        Me.labTitolo = New System.Windows.Forms.ToolStripLabel
        Me.txtTitolo = New System.Windows.Forms.ToolStripTextBox
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.Panel1.SuspendLayout()
        Me.panMain.Panel2.SuspendLayout()
        Me.panMain.SuspendLayout()
        Me.barRaccolta.SuspendLayout()
        Me.barStruttura.SuspendLayout()
        Me.barTipo.SuspendLayout()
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
        Me.panMain.Panel1.Controls.Add(Me.tvStruttura)
        Me.panMain.Panel1.Controls.Add(Me.barRaccolta)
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
        Me.panMain.Panel2.Controls.Add(Me.panEditor)
        Me.panMain.Panel2.Controls.Add(Me.barTipo)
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
        'tvStruttura
        '
        resources.ApplyResources(Me.tvStruttura, "tvStruttura")
        Me.tvStruttura.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvStruttura.CheckBoxes = True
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
        'barRaccolta
        '
        resources.ApplyResources(Me.barRaccolta, "barRaccolta")
        Me.errProv.SetError(Me.barRaccolta, resources.GetString("barRaccolta.Error"))
        Me.hlpProv.SetHelpKeyword(Me.barRaccolta, resources.GetString("barRaccolta.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.barRaccolta, CType(resources.GetObject("barRaccolta.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.barRaccolta, resources.GetString("barRaccolta.HelpString"))
        Me.errProv.SetIconAlignment(Me.barRaccolta, CType(resources.GetObject("barRaccolta.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.barRaccolta, CType(resources.GetObject("barRaccolta.IconPadding"), Integer))
        Me.barRaccolta.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.labRaccolta})
        Me.barRaccolta.Name = "barRaccolta"
        Me.tipError.SetToolTip(Me.barRaccolta, resources.GetString("barRaccolta.ToolTip"))
        '
        'labRaccolta
        '
        resources.ApplyResources(Me.labRaccolta, "labRaccolta")
        Me.labRaccolta.Name = "labRaccolta"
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
        Me.buTreeNew.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNewRaccolta, Me.mnuNewSep000, Me.mnuNewCapitoloAfter, Me.mnuNewCapitoloInto, Me.mnuNewCapitoloBefore, Me.mnuNewSep001, Me.mnuNewPericoloAfter, Me.mnuNewPericoloInto, Me.mnuNewPericoloBefore, Me.mnuNewSep002, Me.mnuNewAva})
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
        'mnuNewPericoloAfter
        '
        resources.ApplyResources(Me.mnuNewPericoloAfter, "mnuNewPericoloAfter")
        Me.mnuNewPericoloAfter.Name = "mnuNewPericoloAfter"
        '
        'mnuNewPericoloInto
        '
        resources.ApplyResources(Me.mnuNewPericoloInto, "mnuNewPericoloInto")
        Me.mnuNewPericoloInto.Name = "mnuNewPericoloInto"
        '
        'mnuNewPericoloBefore
        '
        resources.ApplyResources(Me.mnuNewPericoloBefore, "mnuNewPericoloBefore")
        Me.mnuNewPericoloBefore.Name = "mnuNewPericoloBefore"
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
        Me.buTreeTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolsOrdina, Me.mnuToolSep001, Me.mnuToolsChangeFormato, Me.mnuToolsChangeStato, Me.mnuToolsMoveTo, Me.mnuToolSep002, Me.mnuToolsTipoNumerazione})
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
        'panEditor
        '
        resources.ApplyResources(Me.panEditor, "panEditor")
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
        'barTipo
        '
        resources.ApplyResources(Me.barTipo, "barTipo")
        Me.errProv.SetError(Me.barTipo, resources.GetString("barTipo.Error"))
        Me.hlpProv.SetHelpKeyword(Me.barTipo, resources.GetString("barTipo.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.barTipo, CType(resources.GetObject("barTipo.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.barTipo, resources.GetString("barTipo.HelpString"))
        Me.errProv.SetIconAlignment(Me.barTipo, CType(resources.GetObject("barTipo.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errProv.SetIconPadding(Me.barTipo, CType(resources.GetObject("barTipo.IconPadding"), Integer))
        Me.barTipo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.labTipo, Me.labStato})
        Me.barTipo.Name = "barTipo"
        Me.tipError.SetToolTip(Me.barTipo, resources.GetString("barTipo.ToolTip"))
        '
        'labTipo
        '
        resources.ApplyResources(Me.labTipo, "labTipo")
        Me.labTipo.Name = "labTipo"
        '
        'labStato
        '
        resources.ApplyResources(Me.labStato, "labStato")
        Me.labStato.Name = "labStato"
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
        'frmDocPericolo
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
        Me.Name = "frmDocPericolo"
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
        Me.barRaccolta.ResumeLayout(False)
        Me.barRaccolta.PerformLayout()
        Me.barStruttura.ResumeLayout(False)
        Me.barStruttura.PerformLayout()
        Me.barTipo.ResumeLayout(False)
        Me.barTipo.PerformLayout()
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
    Friend WithEvents labCodice As ToolStripLabel
    Friend WithEvents txtCodice As ToolStripTextBox
    Friend WithEvents labTitolo As ToolStripLabel
    Friend WithEvents txtTitolo As ToolStripTextBox
    Friend WithEvents panEditor As Panel
    Friend WithEvents buTreeTools As ToolStripDropDownButton
    Friend WithEvents mnuToolsOrdina As ToolStripMenuItem
    Friend WithEvents mnuToolSep001 As ToolStripSeparator
    Friend WithEvents mnuToolSep002 As ToolStripSeparator
    Friend WithEvents mnuToolsTipoNumerazione As ToolStripMenuItem
    Friend WithEvents mnuNumeri123 As ToolStripMenuItem
    Friend WithEvents sep010 As ToolStripSeparator
    Friend WithEvents mnuNumeriABCLower As ToolStripMenuItem
    Friend WithEvents mnuNumeriABCUpper As ToolStripMenuItem
    Friend WithEvents mnuNumeriRomaUpper As ToolStripMenuItem
    Friend WithEvents sep020 As ToolStripSeparator
    Friend WithEvents mnuNumeriRomaLower As ToolStripMenuItem
    Friend WithEvents buTreeNew As ToolStripDropDownButton
    Friend WithEvents mnuNewCapitoloAfter As ToolStripMenuItem
    Friend WithEvents mnuNewCapitoloInto As ToolStripMenuItem
    Friend WithEvents mnuNewCapitoloBefore As ToolStripMenuItem
    Friend WithEvents mnuNewSep001 As ToolStripSeparator
    Friend WithEvents mnuNewPericoloAfter As ToolStripMenuItem
    Friend WithEvents mnuNewPericoloInto As ToolStripMenuItem
    Friend WithEvents mnuNewPericoloBefore As ToolStripMenuItem
    Friend WithEvents mnuNewSep002 As ToolStripSeparator
    Friend WithEvents mnuNewAva As ToolStripMenuItem
    Friend WithEvents barRaccolta As ToolStrip
    Friend WithEvents labRaccolta As ToolStripLabel
    Friend WithEvents barTipo As ToolStrip
    Friend WithEvents labTipo As ToolStripLabel
    Friend WithEvents labStato As ToolStripLabel
    Friend WithEvents mnuToolsChangeFormato As ToolStripMenuItem
    Friend WithEvents mnuToolsChangeStato As ToolStripMenuItem
    Friend WithEvents mnuToolsMoveTo As ToolStripMenuItem
    Friend WithEvents mnuToolsMoveToNewRaccolta As ToolStripMenuItem
    Friend WithEvents sepTools003 As ToolStripSeparator
    Friend WithEvents mnuNewRaccolta As ToolStripMenuItem
    Friend WithEvents mnuNewSep000 As ToolStripSeparator

End Class
