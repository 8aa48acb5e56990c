Partial Class frmDocFascicoloTecnico
    Inherits Jallavik.Macchine.Core.WinManager.Forms.frmDoc

#Region " Windows Form Designer generated code "
    'NOTA: la procedura che segue è richiesta da Windows Form Designer
    'Può essere modificata in Windows Form Designer.
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDocFascicoloTecnico))
        Me.panOggetto = New System.Windows.Forms.SplitContainer()
        Me.panAnteprimaNote = New System.Windows.Forms.TableLayoutPanel()
        Me.panAnteprima = New System.Windows.Forms.Panel()
        Me.picAnteprima = New System.Windows.Forms.PictureBox()
        Me.labAnteprimaDefault = New System.Windows.Forms.LinkLabel()
        Me.labAnteprimaScegli = New System.Windows.Forms.LinkLabel()
        Me.panEditor = New System.Windows.Forms.Panel()
        Me.picOggetto = New System.Windows.Forms.PictureBox()
        Me.panMain = New System.Windows.Forms.SplitContainer()
        Me.tvStruttura = New System.Windows.Forms.TreeView()
        Me.barStruttura = New System.Windows.Forms.ToolStrip()
        Me.buTreeNew = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuNewCapitoloAfter = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewCapitoloInto = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewCapitoloBefore = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewSep001 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuNewDocAfter = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewDocInto = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewDocBefore = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewSep002 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuToolsModello = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewAva = New System.Windows.Forms.ToolStripMenuItem()
        Me.buTreeTools = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuToolsCapitoloFlag = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolsRequisitoFlag = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolSep002 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuToolsHiddenFlag = New System.Windows.Forms.ToolStripMenuItem()
        Me.buTreeDown = New System.Windows.Forms.ToolStripButton()
        Me.buTreeUp = New System.Windows.Forms.ToolStripButton()
        Me.buTreeLeft = New System.Windows.Forms.ToolStripButton()
        Me.buTreeRight = New System.Windows.Forms.ToolStripButton()
        Me.barTipo = New System.Windows.Forms.ToolStrip()
        Me.buNewResource = New System.Windows.Forms.ToolStripDropDownButton()
        Me.sep001 = New System.Windows.Forms.ToolStripSeparator()
        Me.buOpenResource = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuOpenRO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenRW = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenOriRO = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenWith = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuResPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.buDownload = New System.Windows.Forms.ToolStripButton()
        Me.buOpenOriginal = New System.Windows.Forms.ToolStripButton()
        Me.buSaveResource = New System.Windows.Forms.ToolStripButton()
        Me.sep002 = New System.Windows.Forms.ToolStripSeparator()
        Me.buDeleteResource = New System.Windows.Forms.ToolStripButton()
        Me.barTitolo = New System.Windows.Forms.ToolStrip()
        Me.labCodice = New System.Windows.Forms.ToolStripLabel()
        Me.txtCodice = New System.Windows.Forms.ToolStripTextBox()
        Me.labTitolo = New System.Windows.Forms.ToolStripLabel()
        Me.txtTitolo = New System.Windows.Forms.ToolStripTextBox()
        Me.diaOpen = New System.Windows.Forms.OpenFileDialog()
        Me.diaSave = New System.Windows.Forms.SaveFileDialog()
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panOggetto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panOggetto.Panel1.SuspendLayout()
        Me.panOggetto.Panel2.SuspendLayout()
        Me.panOggetto.SuspendLayout()
        Me.panAnteprimaNote.SuspendLayout()
        Me.panAnteprima.SuspendLayout()
        CType(Me.picAnteprima, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picOggetto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.Panel1.SuspendLayout()
        Me.panMain.Panel2.SuspendLayout()
        Me.panMain.SuspendLayout()
        Me.barStruttura.SuspendLayout()
        Me.barTipo.SuspendLayout()
        Me.barTitolo.SuspendLayout()
        Me.SuspendLayout()
        '
        'hlpProv
        '
        resources.ApplyResources(Me.hlpProv, "hlpProv")
        '
        'panOggetto
        '
        resources.ApplyResources(Me.panOggetto, "panOggetto")
        Me.panOggetto.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.panOggetto.Name = "panOggetto"
        '
        'panOggetto.Panel1
        '
        Me.panOggetto.Panel1.BackColor = System.Drawing.SystemColors.Window
        Me.panOggetto.Panel1.Controls.Add(Me.panAnteprimaNote)
        Me.hlpProv.SetShowHelp(Me.panOggetto.Panel1, CType(resources.GetObject("panOggetto.Panel1.ShowHelp"), Boolean))
        '
        'panOggetto.Panel2
        '
        resources.ApplyResources(Me.panOggetto.Panel2, "panOggetto.Panel2")
        Me.panOggetto.Panel2.Controls.Add(Me.panEditor)
        Me.panOggetto.Panel2.Controls.Add(Me.picOggetto)
        Me.hlpProv.SetShowHelp(Me.panOggetto.Panel2, CType(resources.GetObject("panOggetto.Panel2.ShowHelp"), Boolean))
        Me.hlpProv.SetShowHelp(Me.panOggetto, CType(resources.GetObject("panOggetto.ShowHelp"), Boolean))
        '
        'panAnteprimaNote
        '
        resources.ApplyResources(Me.panAnteprimaNote, "panAnteprimaNote")
        Me.panAnteprimaNote.BackColor = System.Drawing.Color.White
        Me.panAnteprimaNote.Controls.Add(Me.panAnteprima, 0, 0)
        Me.panAnteprimaNote.Name = "panAnteprimaNote"
        Me.hlpProv.SetShowHelp(Me.panAnteprimaNote, CType(resources.GetObject("panAnteprimaNote.ShowHelp"), Boolean))
        '
        'panAnteprima
        '
        resources.ApplyResources(Me.panAnteprima, "panAnteprima")
        Me.panAnteprima.BackColor = System.Drawing.Color.White
        Me.panAnteprimaNote.SetColumnSpan(Me.panAnteprima, 2)
        Me.panAnteprima.Controls.Add(Me.picAnteprima)
        Me.panAnteprima.Controls.Add(Me.labAnteprimaDefault)
        Me.panAnteprima.Controls.Add(Me.labAnteprimaScegli)
        Me.panAnteprima.Name = "panAnteprima"
        Me.hlpProv.SetShowHelp(Me.panAnteprima, CType(resources.GetObject("panAnteprima.ShowHelp"), Boolean))
        '
        'picAnteprima
        '
        resources.ApplyResources(Me.picAnteprima, "picAnteprima")
        Me.picAnteprima.Name = "picAnteprima"
        Me.hlpProv.SetShowHelp(Me.picAnteprima, CType(resources.GetObject("picAnteprima.ShowHelp"), Boolean))
        Me.picAnteprima.TabStop = False
        '
        'labAnteprimaDefault
        '
        resources.ApplyResources(Me.labAnteprimaDefault, "labAnteprimaDefault")
        Me.labAnteprimaDefault.Name = "labAnteprimaDefault"
        Me.hlpProv.SetShowHelp(Me.labAnteprimaDefault, CType(resources.GetObject("labAnteprimaDefault.ShowHelp"), Boolean))
        Me.labAnteprimaDefault.TabStop = True
        '
        'labAnteprimaScegli
        '
        resources.ApplyResources(Me.labAnteprimaScegli, "labAnteprimaScegli")
        Me.labAnteprimaScegli.Name = "labAnteprimaScegli"
        Me.hlpProv.SetShowHelp(Me.labAnteprimaScegli, CType(resources.GetObject("labAnteprimaScegli.ShowHelp"), Boolean))
        Me.labAnteprimaScegli.TabStop = True
        '
        'panEditor
        '
        resources.ApplyResources(Me.panEditor, "panEditor")
        Me.panEditor.Name = "panEditor"
        Me.hlpProv.SetShowHelp(Me.panEditor, CType(resources.GetObject("panEditor.ShowHelp"), Boolean))
        '
        'picOggetto
        '
        resources.ApplyResources(Me.picOggetto, "picOggetto")
        Me.picOggetto.Name = "picOggetto"
        Me.hlpProv.SetShowHelp(Me.picOggetto, CType(resources.GetObject("picOggetto.ShowHelp"), Boolean))
        Me.picOggetto.TabStop = False
        '
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.Name = "panMain"
        '
        'panMain.Panel1
        '
        Me.panMain.Panel1.Controls.Add(Me.tvStruttura)
        Me.panMain.Panel1.Controls.Add(Me.barStruttura)
        Me.hlpProv.SetHelpKeyword(Me.panMain.Panel1, resources.GetString("panMain.Panel1.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.panMain.Panel1, CType(resources.GetObject("panMain.Panel1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetShowHelp(Me.panMain.Panel1, CType(resources.GetObject("panMain.Panel1.ShowHelp"), Boolean))
        '
        'panMain.Panel2
        '
        Me.panMain.Panel2.Controls.Add(Me.panOggetto)
        Me.panMain.Panel2.Controls.Add(Me.barTipo)
        Me.panMain.Panel2.Controls.Add(Me.barTitolo)
        Me.hlpProv.SetHelpKeyword(Me.panMain.Panel2, resources.GetString("panMain.Panel2.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.panMain.Panel2, CType(resources.GetObject("panMain.Panel2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetShowHelp(Me.panMain.Panel2, CType(resources.GetObject("panMain.Panel2.ShowHelp"), Boolean))
        Me.hlpProv.SetShowHelp(Me.panMain, CType(resources.GetObject("panMain.ShowHelp"), Boolean))
        '
        'tvStruttura
        '
        Me.tvStruttura.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.tvStruttura, "tvStruttura")
        Me.tvStruttura.HideSelection = False
        Me.tvStruttura.ItemHeight = 18
        Me.tvStruttura.Name = "tvStruttura"
        Me.hlpProv.SetShowHelp(Me.tvStruttura, CType(resources.GetObject("tvStruttura.ShowHelp"), Boolean))
        '
        'barStruttura
        '
        Me.barStruttura.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buTreeNew, Me.buTreeTools, Me.buTreeDown, Me.buTreeUp, Me.buTreeLeft, Me.buTreeRight})
        resources.ApplyResources(Me.barStruttura, "barStruttura")
        Me.barStruttura.Name = "barStruttura"
        Me.hlpProv.SetShowHelp(Me.barStruttura, CType(resources.GetObject("barStruttura.ShowHelp"), Boolean))
        '
        'buTreeNew
        '
        Me.buTreeNew.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNewCapitoloAfter, Me.mnuNewCapitoloInto, Me.mnuNewCapitoloBefore, Me.mnuNewSep001, Me.mnuNewDocAfter, Me.mnuNewDocInto, Me.mnuNewDocBefore, Me.mnuNewSep002, Me.mnuToolsModello, Me.mnuNewAva})
        Me.buTreeNew.Image = My.Resources.Resources.tbrAdds16
        resources.ApplyResources(Me.buTreeNew, "buTreeNew")
        Me.buTreeNew.Name = "buTreeNew"
        '
        'mnuNewCapitoloAfter
        '
        Me.mnuNewCapitoloAfter.Name = "mnuNewCapitoloAfter"
        resources.ApplyResources(Me.mnuNewCapitoloAfter, "mnuNewCapitoloAfter")
        '
        'mnuNewCapitoloInto
        '
        Me.mnuNewCapitoloInto.Name = "mnuNewCapitoloInto"
        resources.ApplyResources(Me.mnuNewCapitoloInto, "mnuNewCapitoloInto")
        '
        'mnuNewCapitoloBefore
        '
        Me.mnuNewCapitoloBefore.Name = "mnuNewCapitoloBefore"
        resources.ApplyResources(Me.mnuNewCapitoloBefore, "mnuNewCapitoloBefore")
        '
        'mnuNewSep001
        '
        Me.mnuNewSep001.Name = "mnuNewSep001"
        resources.ApplyResources(Me.mnuNewSep001, "mnuNewSep001")
        '
        'mnuNewDocAfter
        '
        Me.mnuNewDocAfter.Name = "mnuNewDocAfter"
        resources.ApplyResources(Me.mnuNewDocAfter, "mnuNewDocAfter")
        '
        'mnuNewDocInto
        '
        Me.mnuNewDocInto.Name = "mnuNewDocInto"
        resources.ApplyResources(Me.mnuNewDocInto, "mnuNewDocInto")
        '
        'mnuNewDocBefore
        '
        Me.mnuNewDocBefore.Name = "mnuNewDocBefore"
        resources.ApplyResources(Me.mnuNewDocBefore, "mnuNewDocBefore")
        '
        'mnuNewSep002
        '
        Me.mnuNewSep002.Name = "mnuNewSep002"
        resources.ApplyResources(Me.mnuNewSep002, "mnuNewSep002")
        '
        'mnuToolsModello
        '
        Me.mnuToolsModello.Name = "mnuToolsModello"
        resources.ApplyResources(Me.mnuToolsModello, "mnuToolsModello")
        '
        'mnuNewAva
        '
        Me.mnuNewAva.Name = "mnuNewAva"
        resources.ApplyResources(Me.mnuNewAva, "mnuNewAva")
        '
        'buTreeTools
        '
        Me.buTreeTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolsCapitoloFlag, Me.mnuToolsRequisitoFlag, Me.mnuToolSep002, Me.mnuToolsHiddenFlag})
        Me.buTreeTools.Image = My.Resources.Resources.tbrToolAdms16
        resources.ApplyResources(Me.buTreeTools, "buTreeTools")
        Me.buTreeTools.Name = "buTreeTools"
        '
        'mnuToolsCapitoloFlag
        '
        Me.mnuToolsCapitoloFlag.Checked = True
        Me.mnuToolsCapitoloFlag.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuToolsCapitoloFlag.Name = "mnuToolsCapitoloFlag"
        resources.ApplyResources(Me.mnuToolsCapitoloFlag, "mnuToolsCapitoloFlag")
        '
        'mnuToolsRequisitoFlag
        '
        Me.mnuToolsRequisitoFlag.Name = "mnuToolsRequisitoFlag"
        resources.ApplyResources(Me.mnuToolsRequisitoFlag, "mnuToolsRequisitoFlag")
        '
        'mnuToolSep002
        '
        Me.mnuToolSep002.Name = "mnuToolSep002"
        resources.ApplyResources(Me.mnuToolSep002, "mnuToolSep002")
        '
        'mnuToolsHiddenFlag
        '
        Me.mnuToolsHiddenFlag.CheckOnClick = True
        Me.mnuToolsHiddenFlag.Name = "mnuToolsHiddenFlag"
        resources.ApplyResources(Me.mnuToolsHiddenFlag, "mnuToolsHiddenFlag")
        '
        'buTreeDown
        '
        Me.buTreeDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buTreeDown.Image = My.Resources.Resources.tbrDowns16
        resources.ApplyResources(Me.buTreeDown, "buTreeDown")
        Me.buTreeDown.Name = "buTreeDown"
        '
        'buTreeUp
        '
        Me.buTreeUp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buTreeUp.Image = My.Resources.Resources.tbrUps16
        resources.ApplyResources(Me.buTreeUp, "buTreeUp")
        Me.buTreeUp.Name = "buTreeUp"
        '
        'buTreeLeft
        '
        Me.buTreeLeft.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buTreeLeft.Image = My.Resources.Resources.tbrLefts16
        resources.ApplyResources(Me.buTreeLeft, "buTreeLeft")
        Me.buTreeLeft.Name = "buTreeLeft"
        '
        'buTreeRight
        '
        Me.buTreeRight.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buTreeRight.Image = My.Resources.Resources.tbrRights16
        resources.ApplyResources(Me.buTreeRight, "buTreeRight")
        Me.buTreeRight.Name = "buTreeRight"
        '
        'barTipo
        '
        Me.barTipo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buNewResource, Me.sep001, Me.buOpenResource, Me.buDownload, Me.buOpenOriginal, Me.buSaveResource, Me.sep002, Me.buDeleteResource})
        resources.ApplyResources(Me.barTipo, "barTipo")
        Me.barTipo.Name = "barTipo"
        Me.hlpProv.SetShowHelp(Me.barTipo, CType(resources.GetObject("barTipo.ShowHelp"), Boolean))
        '
        'buNewResource
        '
        Me.buNewResource.Image = My.Resources.Resources.tbrNewResources16
        resources.ApplyResources(Me.buNewResource, "buNewResource")
        Me.buNewResource.Name = "buNewResource"
        Me.buNewResource.Tag = "FT.BLOB.ADD"
        '
        'sep001
        '
        Me.sep001.Name = "sep001"
        resources.ApplyResources(Me.sep001, "sep001")
        '
        'buOpenResource
        '
        Me.buOpenResource.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpenRO, Me.mnuOpenRW, Me.mnuOpenOriRO, Me.mnuOpenWith, Me.ToolStripSeparator1, Me.mnuResPrint})
        Me.buOpenResource.Image = My.Resources.Resources.tbrOpenFs16
        resources.ApplyResources(Me.buOpenResource, "buOpenResource")
        Me.buOpenResource.Name = "buOpenResource"
        '
        'mnuOpenRO
        '
        Me.mnuOpenRO.Name = "mnuOpenRO"
        resources.ApplyResources(Me.mnuOpenRO, "mnuOpenRO")
        '
        'mnuOpenRW
        '
        Me.mnuOpenRW.Name = "mnuOpenRW"
        resources.ApplyResources(Me.mnuOpenRW, "mnuOpenRW")
        '
        'mnuOpenOriRO
        '
        Me.mnuOpenOriRO.Image = My.Resources.Resources.FTZZZLNKs16
        Me.mnuOpenOriRO.Name = "mnuOpenOriRO"
        resources.ApplyResources(Me.mnuOpenOriRO, "mnuOpenOriRO")
        '
        'mnuOpenWith
        '
        Me.mnuOpenWith.Name = "mnuOpenWith"
        resources.ApplyResources(Me.mnuOpenWith, "mnuOpenWith")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'mnuResPrint
        '
        Me.mnuResPrint.Name = "mnuResPrint"
        resources.ApplyResources(Me.mnuResPrint, "mnuResPrint")
        '
        'buDownload
        '
        Me.buDownload.Image = My.Resources.Resources.tbrDownloads16
        resources.ApplyResources(Me.buDownload, "buDownload")
        Me.buDownload.Name = "buDownload"
        '
        'buOpenOriginal
        '
        Me.buOpenOriginal.Image = My.Resources.Resources.FTZZZLNKs16
        resources.ApplyResources(Me.buOpenOriginal, "buOpenOriginal")
        Me.buOpenOriginal.Name = "buOpenOriginal"
        '
        'buSaveResource
        '
        Me.buSaveResource.Image = My.Resources.Resources.tbrSaves16
        resources.ApplyResources(Me.buSaveResource, "buSaveResource")
        Me.buSaveResource.Name = "buSaveResource"
        '
        'sep002
        '
        Me.sep002.Name = "sep002"
        resources.ApplyResources(Me.sep002, "sep002")
        '
        'buDeleteResource
        '
        Me.buDeleteResource.Image = My.Resources.Resources.tbrDels16
        resources.ApplyResources(Me.buDeleteResource, "buDeleteResource")
        Me.buDeleteResource.Name = "buDeleteResource"
        '
        'barTitolo
        '
        Me.barTitolo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.labCodice, Me.txtCodice, Me.labTitolo, Me.txtTitolo})
        Me.barTitolo.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        resources.ApplyResources(Me.barTitolo, "barTitolo")
        Me.barTitolo.Name = "barTitolo"
        Me.hlpProv.SetShowHelp(Me.barTitolo, CType(resources.GetObject("barTitolo.ShowHelp"), Boolean))
        '
        'labCodice
        '
        Me.labCodice.Name = "labCodice"
        Me.labCodice.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        resources.ApplyResources(Me.labCodice, "labCodice")
        '
        'txtCodice
        '
        resources.ApplyResources(Me.txtCodice, "txtCodice")
        Me.txtCodice.Name = "txtCodice"
        Me.txtCodice.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        '
        'labTitolo
        '
        Me.labTitolo.Name = "labTitolo"
        Me.labTitolo.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        resources.ApplyResources(Me.labTitolo, "labTitolo")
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
        'diaSave
        '
        '
        'frmDocFascicoloTecnico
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
        Me.Name = "frmDocFascicoloTecnico"
        Me.hlpProv.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.ShowHint = Jallavik.Framework.UI.DockingSuite.Docking.DockState.Unknown
        Me.Controls.SetChildIndex(Me.panMain, 0)
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panOggetto.Panel1.ResumeLayout(False)
        Me.panOggetto.Panel1.PerformLayout()
        Me.panOggetto.Panel2.ResumeLayout(False)
        Me.panOggetto.Panel2.PerformLayout()
        CType(Me.panOggetto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panOggetto.ResumeLayout(False)
        Me.panAnteprimaNote.ResumeLayout(False)
        Me.panAnteprimaNote.PerformLayout()
        Me.panAnteprima.ResumeLayout(False)
        Me.panAnteprima.PerformLayout()
        CType(Me.picAnteprima, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picOggetto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.Panel1.ResumeLayout(False)
        Me.panMain.Panel1.PerformLayout()
        Me.panMain.Panel2.ResumeLayout(False)
        Me.panMain.Panel2.PerformLayout()
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.barStruttura.ResumeLayout(False)
        Me.barStruttura.PerformLayout()
        Me.barTipo.ResumeLayout(False)
        Me.barTipo.PerformLayout()
        Me.barTitolo.ResumeLayout(False)
        Me.barTitolo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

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
End Class
