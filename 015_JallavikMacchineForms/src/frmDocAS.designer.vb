Partial Class frmDocAS
    Inherits Jallavik.Macchine.Core.WinManager.Forms.frmDoc

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form.
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDocAS))
        Me.panMain = New System.Windows.Forms.SplitContainer()
        Me.barStruttura = New System.Windows.Forms.ToolStrip()
        Me.buFilterA000 = New System.Windows.Forms.ToolStripButton()
        Me.sep001 = New System.Windows.Forms.ToolStripSeparator()
        Me.buFilterC000 = New System.Windows.Forms.ToolStripButton()
        Me.buFilterC001 = New System.Windows.Forms.ToolStripButton()
        Me.buFilterC255 = New System.Windows.Forms.ToolStripButton()
        Me.sep002 = New System.Windows.Forms.ToolStripSeparator()
        Me.buFilterA255 = New System.Windows.Forms.ToolStripButton()
        Me.sep003 = New System.Windows.Forms.ToolStripSeparator()
        Me.buTreeTools = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuToolsSetApp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsSetAppS001 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsSetAppS255 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsSetAppSep = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuToolsSetAppS000 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsSetCon = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsSetConS001 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsSetConS255 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsSetConSep = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuToolsSetConS000 = New System.Windows.Forms.ToolStripMenuItem()
        Me.panStruttura = New System.Windows.Forms.TableLayoutPanel()
        Me.comGruppo = New Jallavik.Framework.UI.ComboBoxes.ucComboBox()
        Me.labGruppo = New System.Windows.Forms.Label()
        Me.tvStruttura = New System.Windows.Forms.TreeView()
        Me.panScheda = New System.Windows.Forms.SplitContainer()
        Me.panSchedaRequisito = New System.Windows.Forms.TableLayoutPanel()
        Me.txtNormeCENELEC = New System.Windows.Forms.TextBox()
        Me.labAltro = New System.Windows.Forms.Label()
        Me.labCenelec = New System.Windows.Forms.Label()
        Me.labCEN = New System.Windows.Forms.Label()
        Me.panIcona = New System.Windows.Forms.Panel()
        Me.labScheda = New System.Windows.Forms.Label()
        Me.picIcona = New System.Windows.Forms.PictureBox()
        Me.panRequisito = New System.Windows.Forms.Panel()
        Me.labNormeA = New System.Windows.Forms.Label()
        Me.txtNormeA = New System.Windows.Forms.TextBox()
        Me.labNormeBC = New System.Windows.Forms.Label()
        Me.txtNormeBC = New System.Windows.Forms.TextBox()
        Me.labNormeC = New System.Windows.Forms.Label()
        Me.txtNormeC = New System.Windows.Forms.TextBox()
        Me.tabVR = New Jallavik.Framework.UI.Tabs.TabStrip()
        Me.buVROpzioni = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuVRPictures = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepvr1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuVRDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVRDelAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepvr2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuVRRen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuVRRenAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepvlast = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuShowToolTip = New System.Windows.Forms.ToolStripMenuItem()
        Me.buVRNew = New System.Windows.Forms.ToolStripButton()
        Me.panSchedaDettagli = New System.Windows.Forms.Panel()
        Me.barTitolo = New System.Windows.Forms.ToolStrip()
        Me.buPrevious = New System.Windows.Forms.ToolStripButton()
        Me.buApp = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuApp001 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuApp255 = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepApp = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuApp000 = New System.Windows.Forms.ToolStripMenuItem()
        Me.buNext = New System.Windows.Forms.ToolStripButton()
        Me.uRequisito = New Jallavik.Macchine.Forms.UI.Bars.ucCodiceTitoloToolStripItem()
        Me.barFooter = New System.Windows.Forms.ToolStrip()
        Me.buCon = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuCon001 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCon255 = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepCon = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCon000 = New System.Windows.Forms.ToolStripMenuItem()
        Me.buData = New System.Windows.Forms.ToolStripDropDownButton()
        Me.calDataScheda = New Jallavik.Macchine.Forms.UI.Bars.ucMonthCalendarToolStripItem()
        Me.buTecnico = New System.Windows.Forms.ToolStripDropDownButton()
        Me.uFirmaMansioneTool = New Jallavik.Macchine.Forms.UI.Bars.ucTecnicoMansioneToolStripItem()
        Me.panMainH = New System.Windows.Forms.SplitContainer()
        Me.il16 = New System.Windows.Forms.ImageList(Me.components)
        Me.diaOpen = New System.Windows.Forms.OpenFileDialog()
        Me.diaSave = New System.Windows.Forms.SaveFileDialog()
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.Panel1.SuspendLayout()
        Me.panMain.Panel2.SuspendLayout()
        Me.panMain.SuspendLayout()
        Me.barStruttura.SuspendLayout()
        Me.panStruttura.SuspendLayout()
        CType(Me.panScheda, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panScheda.Panel1.SuspendLayout()
        Me.panScheda.Panel2.SuspendLayout()
        Me.panScheda.SuspendLayout()
        Me.panSchedaRequisito.SuspendLayout()
        Me.panIcona.SuspendLayout()
        CType(Me.picIcona, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabVR.SuspendLayout()
        Me.barTitolo.SuspendLayout()
        Me.barFooter.SuspendLayout()
        CType(Me.panMainH, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMainH.SuspendLayout()
        Me.SuspendLayout()
        '
        'hlpProv
        '
        resources.ApplyResources(Me.hlpProv, "hlpProv")
        '
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.Name = "panMain"
        '
        'panMain.Panel1
        '
        Me.panMain.Panel1.Controls.Add(Me.barStruttura)
        Me.panMain.Panel1.Controls.Add(Me.panStruttura)
        Me.hlpProv.SetHelpKeyword(Me.panMain.Panel1, resources.GetString("panMain.Panel1.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.panMain.Panel1, CType(resources.GetObject("panMain.Panel1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetShowHelp(Me.panMain.Panel1, CType(resources.GetObject("panMain.Panel1.ShowHelp"), Boolean))
        '
        'panMain.Panel2
        '
        Me.panMain.Panel2.Controls.Add(Me.panScheda)
        Me.panMain.Panel2.Controls.Add(Me.barTitolo)
        Me.panMain.Panel2.Controls.Add(Me.barFooter)
        Me.hlpProv.SetShowHelp(Me.panMain.Panel2, CType(resources.GetObject("panMain.Panel2.ShowHelp"), Boolean))
        Me.hlpProv.SetShowHelp(Me.panMain, CType(resources.GetObject("panMain.ShowHelp"), Boolean))
        '
        'barStruttura
        '
        resources.ApplyResources(Me.barStruttura, "barStruttura")
        Me.barStruttura.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buFilterA000, Me.sep001, Me.buFilterC000, Me.buFilterC001, Me.buFilterC255, Me.sep002, Me.buFilterA255, Me.sep003, Me.buTreeTools})
        Me.barStruttura.Name = "barStruttura"
        Me.hlpProv.SetShowHelp(Me.barStruttura, CType(resources.GetObject("barStruttura.ShowHelp"), Boolean))
        '
        'buFilterA000
        '
        Me.buFilterA000.CheckOnClick = True
        Me.buFilterA000.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buFilterA000.Image = My.Resources.Resources.tbrReqApp000
        resources.ApplyResources(Me.buFilterA000, "buFilterA000")
        Me.buFilterA000.Name = "buFilterA000"
        '
        'sep001
        '
        Me.sep001.Name = "sep001"
        resources.ApplyResources(Me.sep001, "sep001")
        '
        'buFilterC000
        '
        Me.buFilterC000.CheckOnClick = True
        Me.buFilterC000.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buFilterC000.Image = My.Resources.Resources.tbrReqCon000
        resources.ApplyResources(Me.buFilterC000, "buFilterC000")
        Me.buFilterC000.Name = "buFilterC000"
        '
        'buFilterC001
        '
        Me.buFilterC001.CheckOnClick = True
        Me.buFilterC001.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buFilterC001.Image = My.Resources.Resources.tbrReqCon001
        resources.ApplyResources(Me.buFilterC001, "buFilterC001")
        Me.buFilterC001.Name = "buFilterC001"
        '
        'buFilterC255
        '
        Me.buFilterC255.CheckOnClick = True
        Me.buFilterC255.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buFilterC255.Image = My.Resources.Resources.tbrReqCon255
        resources.ApplyResources(Me.buFilterC255, "buFilterC255")
        Me.buFilterC255.Name = "buFilterC255"
        '
        'sep002
        '
        Me.sep002.Name = "sep002"
        resources.ApplyResources(Me.sep002, "sep002")
        '
        'buFilterA255
        '
        Me.buFilterA255.CheckOnClick = True
        Me.buFilterA255.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buFilterA255.Image = My.Resources.Resources.tbrReqApp255
        resources.ApplyResources(Me.buFilterA255, "buFilterA255")
        Me.buFilterA255.Name = "buFilterA255"
        '
        'sep003
        '
        Me.sep003.Name = "sep003"
        resources.ApplyResources(Me.sep003, "sep003")
        '
        'buTreeTools
        '
        Me.buTreeTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolsSetApp, Me.mnuToolsSetCon})
        Me.buTreeTools.Image = My.Resources.Resources.tbrToolAdms16
        resources.ApplyResources(Me.buTreeTools, "buTreeTools")
        Me.buTreeTools.Name = "buTreeTools"
        '
        'mnuToolsSetApp
        '
        Me.mnuToolsSetApp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolsSetAppS001, Me.mnuToolsSetAppS255, Me.mnuToolsSetAppSep, Me.mnuToolsSetAppS000})
        Me.mnuToolsSetApp.Name = "mnuToolsSetApp"
        resources.ApplyResources(Me.mnuToolsSetApp, "mnuToolsSetApp")
        '
        'mnuToolsSetAppS001
        '
        Me.mnuToolsSetAppS001.Image = My.Resources.Resources.StatoTERs16
        Me.mnuToolsSetAppS001.Name = "mnuToolsSetAppS001"
        resources.ApplyResources(Me.mnuToolsSetAppS001, "mnuToolsSetAppS001")
        Me.mnuToolsSetAppS001.Tag = "S001"
        '
        'mnuToolsSetAppS255
        '
        Me.mnuToolsSetAppS255.Image = My.Resources.Resources.StatoDELs16
        Me.mnuToolsSetAppS255.Name = "mnuToolsSetAppS255"
        resources.ApplyResources(Me.mnuToolsSetAppS255, "mnuToolsSetAppS255")
        Me.mnuToolsSetAppS255.Tag = "S255"
        '
        'mnuToolsSetAppSep
        '
        Me.mnuToolsSetAppSep.Name = "mnuToolsSetAppSep"
        resources.ApplyResources(Me.mnuToolsSetAppSep, "mnuToolsSetAppSep")
        '
        'mnuToolsSetAppS000
        '
        Me.mnuToolsSetAppS000.Image = My.Resources.Resources.StatoZZZs16
        Me.mnuToolsSetAppS000.Name = "mnuToolsSetAppS000"
        resources.ApplyResources(Me.mnuToolsSetAppS000, "mnuToolsSetAppS000")
        Me.mnuToolsSetAppS000.Tag = "S000"
        '
        'mnuToolsSetCon
        '
        Me.mnuToolsSetCon.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolsSetConS001, Me.mnuToolsSetConS255, Me.mnuToolsSetConSep, Me.mnuToolsSetConS000})
        Me.mnuToolsSetCon.Name = "mnuToolsSetCon"
        resources.ApplyResources(Me.mnuToolsSetCon, "mnuToolsSetCon")
        '
        'mnuToolsSetConS001
        '
        Me.mnuToolsSetConS001.Image = My.Resources.Resources.StatoTERs16
        Me.mnuToolsSetConS001.Name = "mnuToolsSetConS001"
        resources.ApplyResources(Me.mnuToolsSetConS001, "mnuToolsSetConS001")
        Me.mnuToolsSetConS001.Tag = "S001"
        '
        'mnuToolsSetConS255
        '
        Me.mnuToolsSetConS255.Image = My.Resources.Resources.StatoCon255s16
        Me.mnuToolsSetConS255.Name = "mnuToolsSetConS255"
        resources.ApplyResources(Me.mnuToolsSetConS255, "mnuToolsSetConS255")
        Me.mnuToolsSetConS255.Tag = "S255"
        '
        'mnuToolsSetConSep
        '
        Me.mnuToolsSetConSep.Name = "mnuToolsSetConSep"
        resources.ApplyResources(Me.mnuToolsSetConSep, "mnuToolsSetConSep")
        '
        'mnuToolsSetConS000
        '
        Me.mnuToolsSetConS000.Image = My.Resources.Resources.StatoZZZs16
        Me.mnuToolsSetConS000.Name = "mnuToolsSetConS000"
        resources.ApplyResources(Me.mnuToolsSetConS000, "mnuToolsSetConS000")
        Me.mnuToolsSetConS000.Tag = "S000"
        '
        'panStruttura
        '
        resources.ApplyResources(Me.panStruttura, "panStruttura")
        Me.panStruttura.Controls.Add(Me.comGruppo, 1, 0)
        Me.panStruttura.Controls.Add(Me.labGruppo, 0, 0)
        Me.panStruttura.Controls.Add(Me.tvStruttura, 0, 1)
        Me.panStruttura.Name = "panStruttura"
        Me.hlpProv.SetShowHelp(Me.panStruttura, CType(resources.GetObject("panStruttura.ShowHelp"), Boolean))
        '
        'comGruppo
        '
        resources.ApplyResources(Me.comGruppo, "comGruppo")
        Me.comGruppo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.comGruppo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comGruppo.FormattingEnabled = True
        Me.comGruppo.ImageList = Nothing
        Me.comGruppo.Indent = 0
        Me.comGruppo.LocaleImageList = Nothing
        Me.comGruppo.Name = "comGruppo"
        Me.hlpProv.SetShowHelp(Me.comGruppo, CType(resources.GetObject("comGruppo.ShowHelp"), Boolean))
        '
        'labGruppo
        '
        resources.ApplyResources(Me.labGruppo, "labGruppo")
        Me.labGruppo.Name = "labGruppo"
        Me.hlpProv.SetShowHelp(Me.labGruppo, CType(resources.GetObject("labGruppo.ShowHelp"), Boolean))
        '
        'tvStruttura
        '
        Me.tvStruttura.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvStruttura.CheckBoxes = True
        Me.panStruttura.SetColumnSpan(Me.tvStruttura, 2)
        resources.ApplyResources(Me.tvStruttura, "tvStruttura")
        Me.tvStruttura.HideSelection = False
        Me.tvStruttura.ItemHeight = 18
        Me.tvStruttura.Name = "tvStruttura"
        Me.hlpProv.SetShowHelp(Me.tvStruttura, CType(resources.GetObject("tvStruttura.ShowHelp"), Boolean))
        '
        'panScheda
        '
        resources.ApplyResources(Me.panScheda, "panScheda")
        Me.panScheda.Name = "panScheda"
        '
        'panScheda.Panel1
        '
        Me.panScheda.Panel1.Controls.Add(Me.panSchedaRequisito)
        Me.hlpProv.SetHelpKeyword(Me.panScheda.Panel1, resources.GetString("panScheda.Panel1.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.panScheda.Panel1, CType(resources.GetObject("panScheda.Panel1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetShowHelp(Me.panScheda.Panel1, CType(resources.GetObject("panScheda.Panel1.ShowHelp"), Boolean))
        '
        'panScheda.Panel2
        '
        Me.panScheda.Panel2.Controls.Add(Me.tabVR)
        Me.panScheda.Panel2.Controls.Add(Me.panSchedaDettagli)
        Me.hlpProv.SetHelpKeyword(Me.panScheda.Panel2, resources.GetString("panScheda.Panel2.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.panScheda.Panel2, CType(resources.GetObject("panScheda.Panel2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetShowHelp(Me.panScheda.Panel2, CType(resources.GetObject("panScheda.Panel2.ShowHelp"), Boolean))
        Me.hlpProv.SetShowHelp(Me.panScheda, CType(resources.GetObject("panScheda.ShowHelp"), Boolean))
        '
        'panSchedaRequisito
        '
        resources.ApplyResources(Me.panSchedaRequisito, "panSchedaRequisito")
        Me.panSchedaRequisito.Controls.Add(Me.txtNormeCENELEC, 1, 7)
        Me.panSchedaRequisito.Controls.Add(Me.labAltro, 0, 7)
        Me.panSchedaRequisito.Controls.Add(Me.labCenelec, 0, 6)
        Me.panSchedaRequisito.Controls.Add(Me.labCEN, 0, 2)
        Me.panSchedaRequisito.Controls.Add(Me.panIcona, 0, 1)
        Me.panSchedaRequisito.Controls.Add(Me.panRequisito, 1, 1)
        Me.panSchedaRequisito.Controls.Add(Me.labNormeA, 0, 3)
        Me.panSchedaRequisito.Controls.Add(Me.txtNormeA, 1, 3)
        Me.panSchedaRequisito.Controls.Add(Me.labNormeBC, 0, 4)
        Me.panSchedaRequisito.Controls.Add(Me.txtNormeBC, 1, 4)
        Me.panSchedaRequisito.Controls.Add(Me.labNormeC, 0, 5)
        Me.panSchedaRequisito.Controls.Add(Me.txtNormeC, 1, 5)
        Me.panSchedaRequisito.Name = "panSchedaRequisito"
        Me.hlpProv.SetShowHelp(Me.panSchedaRequisito, CType(resources.GetObject("panSchedaRequisito.ShowHelp"), Boolean))
        '
        'txtNormeCENELEC
        '
        Me.txtNormeCENELEC.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.txtNormeCENELEC, "txtNormeCENELEC")
        Me.txtNormeCENELEC.Name = "txtNormeCENELEC"
        Me.hlpProv.SetShowHelp(Me.txtNormeCENELEC, CType(resources.GetObject("txtNormeCENELEC.ShowHelp"), Boolean))
        '
        'labAltro
        '
        resources.ApplyResources(Me.labAltro, "labAltro")
        Me.labAltro.BackColor = System.Drawing.SystemColors.Window
        Me.labAltro.Name = "labAltro"
        Me.hlpProv.SetShowHelp(Me.labAltro, CType(resources.GetObject("labAltro.ShowHelp"), Boolean))
        '
        'labCenelec
        '
        resources.ApplyResources(Me.labCenelec, "labCenelec")
        Me.labCenelec.BackColor = System.Drawing.SystemColors.Window
        Me.panSchedaRequisito.SetColumnSpan(Me.labCenelec, 2)
        Me.labCenelec.Name = "labCenelec"
        Me.hlpProv.SetShowHelp(Me.labCenelec, CType(resources.GetObject("labCenelec.ShowHelp"), Boolean))
        '
        'labCEN
        '
        resources.ApplyResources(Me.labCEN, "labCEN")
        Me.labCEN.BackColor = System.Drawing.SystemColors.Window
        Me.panSchedaRequisito.SetColumnSpan(Me.labCEN, 2)
        Me.labCEN.Name = "labCEN"
        Me.hlpProv.SetShowHelp(Me.labCEN, CType(resources.GetObject("labCEN.ShowHelp"), Boolean))
        '
        'panIcona
        '
        resources.ApplyResources(Me.panIcona, "panIcona")
        Me.panIcona.BackColor = System.Drawing.SystemColors.Window
        Me.panIcona.Controls.Add(Me.labScheda)
        Me.panIcona.Controls.Add(Me.picIcona)
        Me.panIcona.Name = "panIcona"
        Me.hlpProv.SetShowHelp(Me.panIcona, CType(resources.GetObject("panIcona.ShowHelp"), Boolean))
        '
        'labScheda
        '
        resources.ApplyResources(Me.labScheda, "labScheda")
        Me.labScheda.Name = "labScheda"
        Me.hlpProv.SetShowHelp(Me.labScheda, CType(resources.GetObject("labScheda.ShowHelp"), Boolean))
        '
        'picIcona
        '
        resources.ApplyResources(Me.picIcona, "picIcona")
        Me.picIcona.Image = My.Resources.Resources.ReqApp000s48
        Me.picIcona.Name = "picIcona"
        Me.hlpProv.SetShowHelp(Me.picIcona, CType(resources.GetObject("picIcona.ShowHelp"), Boolean))
        Me.picIcona.TabStop = False
        '
        'panRequisito
        '
        resources.ApplyResources(Me.panRequisito, "panRequisito")
        Me.panRequisito.Name = "panRequisito"
        Me.hlpProv.SetShowHelp(Me.panRequisito, CType(resources.GetObject("panRequisito.ShowHelp"), Boolean))
        '
        'labNormeA
        '
        Me.labNormeA.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.labNormeA, "labNormeA")
        Me.labNormeA.Name = "labNormeA"
        Me.hlpProv.SetShowHelp(Me.labNormeA, CType(resources.GetObject("labNormeA.ShowHelp"), Boolean))
        '
        'txtNormeA
        '
        Me.txtNormeA.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.txtNormeA, "txtNormeA")
        Me.txtNormeA.Name = "txtNormeA"
        Me.hlpProv.SetShowHelp(Me.txtNormeA, CType(resources.GetObject("txtNormeA.ShowHelp"), Boolean))
        '
        'labNormeBC
        '
        Me.labNormeBC.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.labNormeBC, "labNormeBC")
        Me.labNormeBC.Name = "labNormeBC"
        Me.hlpProv.SetShowHelp(Me.labNormeBC, CType(resources.GetObject("labNormeBC.ShowHelp"), Boolean))
        '
        'txtNormeBC
        '
        Me.txtNormeBC.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.txtNormeBC, "txtNormeBC")
        Me.txtNormeBC.Name = "txtNormeBC"
        Me.hlpProv.SetShowHelp(Me.txtNormeBC, CType(resources.GetObject("txtNormeBC.ShowHelp"), Boolean))
        '
        'labNormeC
        '
        Me.labNormeC.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.labNormeC, "labNormeC")
        Me.labNormeC.Name = "labNormeC"
        Me.hlpProv.SetShowHelp(Me.labNormeC, CType(resources.GetObject("labNormeC.ShowHelp"), Boolean))
        '
        'txtNormeC
        '
        Me.txtNormeC.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.txtNormeC, "txtNormeC")
        Me.txtNormeC.Name = "txtNormeC"
        Me.hlpProv.SetShowHelp(Me.txtNormeC, CType(resources.GetObject("txtNormeC.ShowHelp"), Boolean))
        '
        'tabVR
        '
        Me.tabVR.BackColor = System.Drawing.SystemColors.Control
        Me.tabVR.FlipButtons = False
        Me.tabVR.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.hlpProv.SetHelpKeyword(Me.tabVR, resources.GetString("tabVR.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.tabVR, CType(resources.GetObject("tabVR.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.tabVR.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buVROpzioni, Me.buVRNew})
        resources.ApplyResources(Me.tabVR, "tabVR")
        Me.tabVR.Name = "tabVR"
        Me.tabVR.RenderStyle = System.Windows.Forms.ToolStripRenderMode.System
        Me.tabVR.SelectedTab = Nothing
        Me.hlpProv.SetShowHelp(Me.tabVR, CType(resources.GetObject("tabVR.ShowHelp"), Boolean))
        Me.tabVR.UseVisualStyles = True
        '
        'buVROpzioni
        '
        Me.buVROpzioni.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.buVROpzioni.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuVRPictures, Me.sepvr1, Me.mnuVRDel, Me.mnuVRDelAll, Me.sepvr2, Me.mnuVRRen, Me.mnuVRRenAll, Me.sepvlast, Me.mnuShowToolTip})
        Me.buVROpzioni.Image = My.Resources.Resources.tbrTools16
        resources.ApplyResources(Me.buVROpzioni, "buVROpzioni")
        Me.buVROpzioni.Name = "buVROpzioni"
        '
        'mnuVRPictures
        '
        Me.mnuVRPictures.Image = My.Resources.Resources.VRband4s16
        Me.mnuVRPictures.Name = "mnuVRPictures"
        resources.ApplyResources(Me.mnuVRPictures, "mnuVRPictures")
        '
        'sepvr1
        '
        Me.sepvr1.Name = "sepvr1"
        resources.ApplyResources(Me.sepvr1, "sepvr1")
        '
        'mnuVRDel
        '
        Me.mnuVRDel.Image = My.Resources.Resources.mnuVRDel
        Me.mnuVRDel.Name = "mnuVRDel"
        resources.ApplyResources(Me.mnuVRDel, "mnuVRDel")
        '
        'mnuVRDelAll
        '
        Me.mnuVRDelAll.Name = "mnuVRDelAll"
        resources.ApplyResources(Me.mnuVRDelAll, "mnuVRDelAll")
        '
        'sepvr2
        '
        Me.sepvr2.Name = "sepvr2"
        resources.ApplyResources(Me.sepvr2, "sepvr2")
        '
        'mnuVRRen
        '
        Me.mnuVRRen.Image = My.Resources.Resources.mnuVRRen
        Me.mnuVRRen.Name = "mnuVRRen"
        resources.ApplyResources(Me.mnuVRRen, "mnuVRRen")
        '
        'mnuVRRenAll
        '
        Me.mnuVRRenAll.Name = "mnuVRRenAll"
        resources.ApplyResources(Me.mnuVRRenAll, "mnuVRRenAll")
        '
        'sepvlast
        '
        Me.sepvlast.Name = "sepvlast"
        resources.ApplyResources(Me.sepvlast, "sepvlast")
        '
        'mnuShowToolTip
        '
        Me.mnuShowToolTip.Checked = True
        Me.mnuShowToolTip.CheckOnClick = True
        Me.mnuShowToolTip.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuShowToolTip.Name = "mnuShowToolTip"
        resources.ApplyResources(Me.mnuShowToolTip, "mnuShowToolTip")
        '
        'buVRNew
        '
        Me.buVRNew.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.buVRNew.Image = My.Resources.Resources.buVRNews16
        resources.ApplyResources(Me.buVRNew, "buVRNew")
        Me.buVRNew.Name = "buVRNew"
        '
        'panSchedaDettagli
        '
        resources.ApplyResources(Me.panSchedaDettagli, "panSchedaDettagli")
        Me.panSchedaDettagli.Name = "panSchedaDettagli"
        Me.hlpProv.SetShowHelp(Me.panSchedaDettagli, CType(resources.GetObject("panSchedaDettagli.ShowHelp"), Boolean))
        '
        'barTitolo
        '
        resources.ApplyResources(Me.barTitolo, "barTitolo")
        Me.barTitolo.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.barTitolo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buPrevious, Me.buApp, Me.buNext, Me.uRequisito})
        Me.barTitolo.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.barTitolo.Name = "barTitolo"
        Me.hlpProv.SetShowHelp(Me.barTitolo, CType(resources.GetObject("barTitolo.ShowHelp"), Boolean))
        '
        'buPrevious
        '
        Me.buPrevious.Image = My.Resources.Resources.buPreviouss24
        resources.ApplyResources(Me.buPrevious, "buPrevious")
        Me.buPrevious.Name = "buPrevious"
        '
        'buApp
        '
        Me.buApp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuApp001, Me.mnuApp255, Me.sepApp, Me.mnuApp000})
        Me.buApp.Image = My.Resources.Resources.StatoZZZs24
        resources.ApplyResources(Me.buApp, "buApp")
        Me.buApp.Name = "buApp"
        '
        'mnuApp001
        '
        Me.mnuApp001.Image = My.Resources.Resources.StatoTERs24
        resources.ApplyResources(Me.mnuApp001, "mnuApp001")
        Me.mnuApp001.Name = "mnuApp001"
        Me.mnuApp001.Tag = "S001"
        '
        'mnuApp255
        '
        Me.mnuApp255.Image = My.Resources.Resources.StatoDELs24
        resources.ApplyResources(Me.mnuApp255, "mnuApp255")
        Me.mnuApp255.Name = "mnuApp255"
        Me.mnuApp255.Tag = "S255"
        '
        'sepApp
        '
        Me.sepApp.Name = "sepApp"
        resources.ApplyResources(Me.sepApp, "sepApp")
        '
        'mnuApp000
        '
        Me.mnuApp000.Image = My.Resources.Resources.StatoZZZs24
        resources.ApplyResources(Me.mnuApp000, "mnuApp000")
        Me.mnuApp000.Name = "mnuApp000"
        Me.mnuApp000.Tag = "S000"
        '
        'buNext
        '
        Me.buNext.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.buNext.Image = My.Resources.Resources.buNexts24
        resources.ApplyResources(Me.buNext, "buNext")
        Me.buNext.Name = "buNext"
        '
        'uRequisito
        '
        resources.ApplyResources(Me.uRequisito, "uRequisito")
        Me.uRequisito.BackColor = System.Drawing.Color.Transparent
        Me.uRequisito.CanSpring = False
        Me.uRequisito.Name = "uRequisito"
        Me.uRequisito.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        '
        'barFooter
        '
        resources.ApplyResources(Me.barFooter, "barFooter")
        Me.barFooter.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.barFooter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buCon, Me.buData, Me.buTecnico})
        Me.barFooter.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.barFooter.Name = "barFooter"
        Me.hlpProv.SetShowHelp(Me.barFooter, CType(resources.GetObject("barFooter.ShowHelp"), Boolean))
        '
        'buCon
        '
        Me.buCon.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCon001, Me.mnuCon255, Me.sepCon, Me.mnuCon000})
        Me.buCon.Image = My.Resources.Resources.StatoZZZs24
        resources.ApplyResources(Me.buCon, "buCon")
        Me.buCon.Name = "buCon"
        '
        'mnuCon001
        '
        Me.mnuCon001.Image = My.Resources.Resources.StatoTERs24
        resources.ApplyResources(Me.mnuCon001, "mnuCon001")
        Me.mnuCon001.Name = "mnuCon001"
        Me.mnuCon001.Tag = "S001"
        '
        'mnuCon255
        '
        Me.mnuCon255.Image = My.Resources.Resources.StatoCon255s24
        resources.ApplyResources(Me.mnuCon255, "mnuCon255")
        Me.mnuCon255.Name = "mnuCon255"
        Me.mnuCon255.Tag = "S255"
        '
        'sepCon
        '
        Me.sepCon.Name = "sepCon"
        resources.ApplyResources(Me.sepCon, "sepCon")
        '
        'mnuCon000
        '
        Me.mnuCon000.Image = My.Resources.Resources.StatoZZZs24
        resources.ApplyResources(Me.mnuCon000, "mnuCon000")
        Me.mnuCon000.Name = "mnuCon000"
        Me.mnuCon000.Tag = "S000"
        '
        'buData
        '
        Me.buData.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.buData.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.calDataScheda})
        Me.buData.Image = My.Resources.Resources.buDatas24
        resources.ApplyResources(Me.buData, "buData")
        Me.buData.Name = "buData"
        '
        'calDataScheda
        '
        resources.ApplyResources(Me.calDataScheda, "calDataScheda")
        Me.calDataScheda.Name = "calDataScheda"
        '
        'buTecnico
        '
        Me.buTecnico.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.buTecnico.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.uFirmaMansioneTool})
        Me.buTecnico.Image = My.Resources.Resources.buFirmas24
        resources.ApplyResources(Me.buTecnico, "buTecnico")
        Me.buTecnico.Name = "buTecnico"
        '
        'uFirmaMansioneTool
        '
        Me.uFirmaMansioneTool.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.uFirmaMansioneTool, "uFirmaMansioneTool")
        Me.uFirmaMansioneTool.Name = "uFirmaMansioneTool"
        '
        'panMainH
        '
        resources.ApplyResources(Me.panMainH, "panMainH")
        Me.panMainH.Name = "panMainH"
        '
        'panMainH.Panel1
        '
        Me.hlpProv.SetShowHelp(Me.panMainH.Panel1, CType(resources.GetObject("panMainH.Panel1.ShowHelp"), Boolean))
        '
        'panMainH.Panel2
        '
        Me.hlpProv.SetHelpKeyword(Me.panMainH.Panel2, resources.GetString("panMainH.Panel2.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.panMainH.Panel2, CType(resources.GetObject("panMainH.Panel2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetShowHelp(Me.panMainH.Panel2, CType(resources.GetObject("panMainH.Panel2.ShowHelp"), Boolean))
        Me.hlpProv.SetShowHelp(Me.panMainH, CType(resources.GetObject("panMainH.ShowHelp"), Boolean))
        '
        'il16
        '
        Me.il16.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        resources.ApplyResources(Me.il16, "il16")
        Me.il16.TransparentColor = System.Drawing.Color.Transparent
        '
        'frmDocAS
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.panMainH)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DockAreas = Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.Float Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockLeft Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockRight Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockTop Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockBottom Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.Document
        Me.EnableControls = False
        Me.hlpProv.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.Name = "frmDocAS"
        Me.hlpProv.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.ShowHint = Jallavik.Framework.UI.DockingSuite.Docking.DockState.Unknown
        Me.Controls.SetChildIndex(Me.panMainH, 0)
        Me.Controls.SetChildIndex(Me.panMain, 0)
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.Panel1.ResumeLayout(False)
        Me.panMain.Panel2.ResumeLayout(False)
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.barStruttura.ResumeLayout(False)
        Me.barStruttura.PerformLayout()
        Me.panStruttura.ResumeLayout(False)
        Me.panStruttura.PerformLayout()
        Me.panScheda.Panel1.ResumeLayout(False)
        Me.panScheda.Panel1.PerformLayout()
        Me.panScheda.Panel2.ResumeLayout(False)
        Me.panScheda.Panel2.PerformLayout()
        CType(Me.panScheda, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panScheda.ResumeLayout(False)
        Me.panSchedaRequisito.ResumeLayout(False)
        Me.panSchedaRequisito.PerformLayout()
        Me.panIcona.ResumeLayout(False)
        CType(Me.picIcona, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabVR.ResumeLayout(False)
        Me.tabVR.PerformLayout()
        Me.barTitolo.ResumeLayout(False)
        Me.barTitolo.PerformLayout()
        Me.barFooter.ResumeLayout(False)
        Me.barFooter.PerformLayout()
        CType(Me.panMainH, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMainH.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
