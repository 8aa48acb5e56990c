Namespace WinManager.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMan
	Inherits Framework.UI.DockingSuite.Docking.DockContent

	'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
	<System.Diagnostics.DebuggerNonUserCode()>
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
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMan))
		Me.barMain = New System.Windows.Forms.ToolStrip()
		Me.tbrNew = New System.Windows.Forms.ToolStripButton()
		Me.sep001 = New System.Windows.Forms.ToolStripSeparator()
		Me.tbrAction = New System.Windows.Forms.ToolStripButton()
		Me.tbrPrint = New System.Windows.Forms.ToolStripButton()
		Me.tbrView = New System.Windows.Forms.ToolStripDropDownButton()
		Me.mnuDropTiles = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuDropIcons = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuDropList = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuDropDetails = New System.Windows.Forms.ToolStripMenuItem()
		Me.barFile = New System.Windows.Forms.MenuStrip()
		Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuFileNew = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuFilePrint = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuView = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuViewTiles = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuViewIcons = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuViewList = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuViewDetails = New System.Windows.Forms.ToolStripMenuItem()
		Me.sep002 = New System.Windows.Forms.ToolStripSeparator()
		Me.panTitolo = New System.Windows.Forms.Panel()
		Me.picIco = New System.Windows.Forms.PictureBox()
		Me.panJunk = New System.Windows.Forms.TableLayoutPanel()
		Me.labJunk = New System.Windows.Forms.Label()
		Me.labSottoTitolo = New System.Windows.Forms.Label()
		Me.grdMan = New Framework.UI.List.ucDataListView()
		Me.barMain.SuspendLayout()
		Me.barFile.SuspendLayout()
		Me.panTitolo.SuspendLayout()
		CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.panJunk.SuspendLayout()
		CType(Me.grdMan, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'barMain
		'
		Me.barMain.ImageScalingSize = New System.Drawing.Size(24, 24)
		Me.barMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbrNew, Me.sep001, Me.tbrAction, Me.tbrPrint, Me.tbrView})
		resources.ApplyResources(Me.barMain, "barMain")
		Me.barMain.Name = "barMain"
		'
		'tbrNew
		'
		Me.tbrNew.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrAdds24
		resources.ApplyResources(Me.tbrNew, "tbrNew")
		Me.tbrNew.MergeAction = System.Windows.Forms.MergeAction.Insert
		Me.tbrNew.MergeIndex = 13
		Me.tbrNew.Name = "tbrNew"
		'
		'sep001
		'
		Me.sep001.Name = "sep001"
		resources.ApplyResources(Me.sep001, "sep001")
		'
		'tbrAction
		'
		resources.ApplyResources(Me.tbrAction, "tbrAction")
		Me.tbrAction.Name = "tbrAction"
		'
		'tbrPrint
		'
		Me.tbrPrint.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrPrints24
		resources.ApplyResources(Me.tbrPrint, "tbrPrint")
		Me.tbrPrint.Name = "tbrPrint"
		'
		'tbrView
		'
		Me.tbrView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDropTiles, Me.mnuDropIcons, Me.mnuDropList, Me.mnuDropDetails})
		Me.tbrView.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrViewDetailss24
		resources.ApplyResources(Me.tbrView, "tbrView")
		Me.tbrView.Name = "tbrView"
		'
		'mnuDropTiles
		'
		Me.mnuDropTiles.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrViewTiless16
		resources.ApplyResources(Me.mnuDropTiles, "mnuDropTiles")
		Me.mnuDropTiles.Name = "mnuDropTiles"
		'
		'mnuDropIcons
		'
		Me.mnuDropIcons.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrViewIconss16
		resources.ApplyResources(Me.mnuDropIcons, "mnuDropIcons")
		Me.mnuDropIcons.Name = "mnuDropIcons"
		'
		'mnuDropList
		'
		Me.mnuDropList.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrViewLists16
		resources.ApplyResources(Me.mnuDropList, "mnuDropList")
		Me.mnuDropList.Name = "mnuDropList"
		'
		'mnuDropDetails
		'
		Me.mnuDropDetails.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrViewDetailss16
		resources.ApplyResources(Me.mnuDropDetails, "mnuDropDetails")
		Me.mnuDropDetails.Name = "mnuDropDetails"
		'
		'barFile
		'
		Me.barFile.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuView})
		resources.ApplyResources(Me.barFile, "barFile")
		Me.barFile.Name = "barFile"
		'
		'mnuFile
		'
		Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileNew, Me.mnuFilePrint})
		Me.mnuFile.MergeAction = System.Windows.Forms.MergeAction.MatchOnly
		Me.mnuFile.Name = "mnuFile"
		resources.ApplyResources(Me.mnuFile, "mnuFile")
		'
		'mnuFileNew
		'
		Me.mnuFileNew.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrAdds16
		Me.mnuFileNew.MergeAction = System.Windows.Forms.MergeAction.Insert
		Me.mnuFileNew.MergeIndex = 3
		Me.mnuFileNew.Name = "mnuFileNew"
		resources.ApplyResources(Me.mnuFileNew, "mnuFileNew")
		'
		'mnuFilePrint
		'
		Me.mnuFilePrint.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrPrints16
		Me.mnuFilePrint.MergeAction = System.Windows.Forms.MergeAction.Insert
		Me.mnuFilePrint.MergeIndex = 6
		Me.mnuFilePrint.Name = "mnuFilePrint"
		resources.ApplyResources(Me.mnuFilePrint, "mnuFilePrint")
		'
		'mnuView
		'
		Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewTiles, Me.mnuViewIcons, Me.mnuViewList, Me.mnuViewDetails, Me.sep002})
		Me.mnuView.MergeAction = System.Windows.Forms.MergeAction.MatchOnly
		Me.mnuView.Name = "mnuView"
		resources.ApplyResources(Me.mnuView, "mnuView")
		'
		'mnuViewTiles
		'
		Me.mnuViewTiles.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrViewTiless16
		Me.mnuViewTiles.MergeAction = System.Windows.Forms.MergeAction.Insert
		Me.mnuViewTiles.MergeIndex = 8
		Me.mnuViewTiles.Name = "mnuViewTiles"
		resources.ApplyResources(Me.mnuViewTiles, "mnuViewTiles")
		'
		'mnuViewIcons
		'
		Me.mnuViewIcons.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrViewIconss16
		Me.mnuViewIcons.MergeAction = System.Windows.Forms.MergeAction.Insert
		Me.mnuViewIcons.MergeIndex = 9
		Me.mnuViewIcons.Name = "mnuViewIcons"
		resources.ApplyResources(Me.mnuViewIcons, "mnuViewIcons")
		'
		'mnuViewList
		'
		Me.mnuViewList.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrViewLists16
		Me.mnuViewList.MergeAction = System.Windows.Forms.MergeAction.Insert
		Me.mnuViewList.MergeIndex = 10
		Me.mnuViewList.Name = "mnuViewList"
		resources.ApplyResources(Me.mnuViewList, "mnuViewList")
		'
		'mnuViewDetails
		'
		Me.mnuViewDetails.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrViewDetailss16
		Me.mnuViewDetails.MergeAction = System.Windows.Forms.MergeAction.Insert
		Me.mnuViewDetails.MergeIndex = 11
		Me.mnuViewDetails.Name = "mnuViewDetails"
		resources.ApplyResources(Me.mnuViewDetails, "mnuViewDetails")
		'
		'sep002
		'
		Me.sep002.MergeAction = System.Windows.Forms.MergeAction.Insert
		Me.sep002.MergeIndex = 12
		Me.sep002.Name = "sep002"
		resources.ApplyResources(Me.sep002, "sep002")
		'
		'panTitolo
		'
		Me.panTitolo.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.panTitolo.Controls.Add(Me.picIco)
		Me.panTitolo.Controls.Add(Me.panJunk)
		resources.ApplyResources(Me.panTitolo, "panTitolo")
		Me.panTitolo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.panTitolo.Name = "panTitolo"
		'
		'picIco
		'
		Me.picIco.BackColor = System.Drawing.Color.Transparent
		Me.picIco.BackgroundImage = Global.Jallavik.Macchine.Core.Resources.Resources.CEM4v4s32
		resources.ApplyResources(Me.picIco, "picIco")
		Me.picIco.Name = "picIco"
		Me.picIco.TabStop = False
		'
		'panJunk
		'
		resources.ApplyResources(Me.panJunk, "panJunk")
		Me.panJunk.Controls.Add(Me.labJunk, 1, 0)
		Me.panJunk.Controls.Add(Me.labSottoTitolo, 1, 1)
		Me.panJunk.Name = "panJunk"
		'
		'labJunk
		'
		Me.labJunk.AutoEllipsis = True
		Me.labJunk.BackColor = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.labJunk, "labJunk")
		Me.labJunk.Name = "labJunk"
		Me.labJunk.UseMnemonic = False
		'
		'labSottoTitolo
		'
		Me.labSottoTitolo.AutoEllipsis = True
		resources.ApplyResources(Me.labSottoTitolo, "labSottoTitolo")
		Me.labSottoTitolo.Name = "labSottoTitolo"
		'
		'grdMan
		'
		Me.grdMan.DataSource = Nothing
		resources.ApplyResources(Me.grdMan, "grdMan")
		Me.grdMan.FullRowSelect = True
		Me.grdMan.GridLines = True
		Me.grdMan.HideSelection = False
		Me.grdMan.MultiSelect = False
		Me.grdMan.Name = "grdMan"
		Me.grdMan.OwnerDraw = True
		Me.grdMan.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
		Me.grdMan.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(226, Byte), Integer))
		Me.grdMan.ShowCommandMenuOnRightClick = True
		Me.grdMan.TintSortColumn = True
		Me.grdMan.UseCompatibleStateImageBehavior = False
		Me.grdMan.UseCustomSelectionColors = True
		Me.grdMan.UseFiltering = True
		Me.grdMan.View = System.Windows.Forms.View.Details
		'
		'frmMan
		'
		resources.ApplyResources(Me, "$this")
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.grdMan)
		Me.Controls.Add(Me.panTitolo)
		Me.Controls.Add(Me.barMain)
		Me.Controls.Add(Me.barFile)
		Me.Name = "frmMan"
		Me.barMain.ResumeLayout(False)
		Me.barMain.PerformLayout()
		Me.barFile.ResumeLayout(False)
		Me.barFile.PerformLayout()
		Me.panTitolo.ResumeLayout(False)
		CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
		Me.panJunk.ResumeLayout(False)
		CType(Me.grdMan, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Protected WithEvents barMain As System.Windows.Forms.ToolStrip
	Protected WithEvents tbrNew As System.Windows.Forms.ToolStripButton
	Protected WithEvents barFile As System.Windows.Forms.MenuStrip
	Protected WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
	Protected WithEvents mnuFileNew As System.Windows.Forms.ToolStripMenuItem
	Protected WithEvents mnuFilePrint As System.Windows.Forms.ToolStripMenuItem
	Protected WithEvents tbrPrint As System.Windows.Forms.ToolStripButton
	Protected WithEvents panTitolo As System.Windows.Forms.Panel
	Protected WithEvents labJunk As System.Windows.Forms.Label
	Protected WithEvents picIco As System.Windows.Forms.PictureBox
	Protected WithEvents grdMan As Framework.UI.List.ucDataListView
	Protected WithEvents mnuView As ToolStripMenuItem
	Protected WithEvents mnuViewTiles As ToolStripMenuItem
	Protected WithEvents mnuViewIcons As ToolStripMenuItem
	Protected WithEvents mnuViewList As ToolStripMenuItem
	Protected WithEvents mnuViewDetails As ToolStripMenuItem
	Protected WithEvents sep002 As ToolStripSeparator
	Protected WithEvents sep001 As ToolStripSeparator
	Protected WithEvents tbrView As ToolStripDropDownButton
	Protected WithEvents mnuDropTiles As ToolStripMenuItem
	Protected WithEvents mnuDropIcons As ToolStripMenuItem
	Protected WithEvents mnuDropList As ToolStripMenuItem
	Protected WithEvents mnuDropDetails As ToolStripMenuItem
	Protected WithEvents tbrAction As ToolStripButton
	Friend WithEvents panJunk As TableLayoutPanel
	Friend WithEvents labSottoTitolo As Label
End Class
End Namespace
