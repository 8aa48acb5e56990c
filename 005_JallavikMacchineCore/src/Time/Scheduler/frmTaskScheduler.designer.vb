Namespace Time.Scheduler
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmTaskScheduler
    Inherits Jallavik.Framework.UI.DockingSuite.Docking.DockContent

    'DockContent overrides Dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTaskScheduler))
        Me.panTitolo = New System.Windows.Forms.Panel()
        Me.labJunk = New System.Windows.Forms.Label()
        Me.picIco = New System.Windows.Forms.PictureBox()
        Me.tabFilter = New Jallavik.Framework.UI.Tabs.TabStrip()
        Me.P1 = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.grdTasks = New Jallavik.Framework.UI.List.ucDataListView()
        Me.hlpProv = New System.Windows.Forms.HelpProvider()
        Me.barMain = New System.Windows.Forms.ToolStrip()
        Me.tbrNew = New System.Windows.Forms.ToolStripDropDownButton()
        Me.sep001 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbrAction = New System.Windows.Forms.ToolStripButton()
        Me.tbrPrint = New System.Windows.Forms.ToolStripButton()
        Me.tbrView = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuDropTiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDropIcons = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDropList = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDropDetails = New System.Windows.Forms.ToolStripMenuItem()
        Me.panTitolo.SuspendLayout()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabFilter.SuspendLayout()
        CType(Me.grdTasks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.barMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'panTitolo
        '
        Me.panTitolo.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panTitolo.Controls.Add(Me.labJunk)
        Me.panTitolo.Controls.Add(Me.picIco)
        resources.ApplyResources(Me.panTitolo, "panTitolo")
        Me.panTitolo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panTitolo.Name = "panTitolo"
        Me.hlpProv.SetShowHelp(Me.panTitolo, CType(resources.GetObject("panTitolo.ShowHelp"), Boolean))
        '
        'labJunk
        '
        Me.labJunk.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.labJunk, "labJunk")
        Me.labJunk.Name = "labJunk"
        Me.hlpProv.SetShowHelp(Me.labJunk, CType(resources.GetObject("labJunk.ShowHelp"), Boolean))
        Me.labJunk.UseMnemonic = False
        '
        'picIco
        '
        Me.picIco.BackColor = System.Drawing.Color.Transparent
        Me.picIco.BackgroundImage = Global.Jallavik.Macchine.Core.Resources.Resources.frmTaskSchedulers32
        resources.ApplyResources(Me.picIco, "picIco")
        Me.picIco.Name = "picIco"
        Me.hlpProv.SetShowHelp(Me.picIco, CType(resources.GetObject("picIco.ShowHelp"), Boolean))
        Me.picIco.TabStop = False
        '
        'tabFilter
        '
        Me.tabFilter.FlipButtons = False
        Me.tabFilter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P1})
        resources.ApplyResources(Me.tabFilter, "tabFilter")
        Me.tabFilter.Name = "tabFilter"
        Me.tabFilter.RenderStyle = System.Windows.Forms.ToolStripRenderMode.Custom
        Me.tabFilter.SelectedTab = Me.P1
        Me.hlpProv.SetShowHelp(Me.tabFilter, CType(resources.GetObject("tabFilter.ShowHelp"), Boolean))
        Me.tabFilter.UseVisualStyles = True
        '
        'P1
        '
        Me.P1.Checked = True
        Me.P1.HotTextColor = System.Drawing.SystemColors.ControlText
        Me.P1.IsSelected = True
        Me.P1.Margin = New System.Windows.Forms.Padding(0)
        Me.P1.Name = "P1"
        Me.P1.Padding = New System.Windows.Forms.Padding(0)
        Me.P1.SelectedFont = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.P1.SelectedTextColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.P1, "P1")
        '
        'grdTasks
        '
        Me.grdTasks.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdTasks.DataSource = Nothing
        resources.ApplyResources(Me.grdTasks, "grdTasks")
        Me.grdTasks.FullRowSelect = True
        Me.grdTasks.GridLines = True
        Me.grdTasks.HideSelection = False
        Me.grdTasks.MultiSelect = False
        Me.grdTasks.Name = "grdTasks"
        Me.grdTasks.OwnerDraw = True
        Me.grdTasks.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdTasks.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.grdTasks.ShowCommandMenuOnRightClick = True
        Me.hlpProv.SetShowHelp(Me.grdTasks, CType(resources.GetObject("grdTasks.ShowHelp"), Boolean))
        Me.grdTasks.TintSortColumn = True
        Me.grdTasks.UseCompatibleStateImageBehavior = False
        Me.grdTasks.UseCustomSelectionColors = True
        Me.grdTasks.UseFiltering = True
        Me.grdTasks.View = System.Windows.Forms.View.Details
        '
        'barMain
        '
        Me.barMain.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.barMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbrNew, Me.sep001, Me.tbrAction, Me.tbrPrint, Me.tbrView})
        resources.ApplyResources(Me.barMain, "barMain")
        Me.barMain.Name = "barMain"
        Me.hlpProv.SetShowHelp(Me.barMain, CType(resources.GetObject("barMain.ShowHelp"), Boolean))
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
        'frmTaskScheduler
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grdTasks)
        Me.Controls.Add(Me.tabFilter)
        Me.Controls.Add(Me.panTitolo)
        Me.Controls.Add(Me.barMain)
        Me.DockAreas = CType((((((Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.Float Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockLeft) _
            Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockRight) _
            Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockTop) _
            Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockBottom) _
            Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.Document), Jallavik.Framework.UI.DockingSuite.Docking.DockAreas)
        Me.hlpProv.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.Name = "frmTaskScheduler"
        Me.hlpProv.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.ShowHint = Jallavik.Framework.UI.DockingSuite.Docking.DockState.Unknown
        Me.panTitolo.ResumeLayout(False)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabFilter.ResumeLayout(False)
        Me.tabFilter.PerformLayout()
        CType(Me.grdTasks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.barMain.ResumeLayout(False)
        Me.barMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Protected WithEvents panTitolo As Panel
    Protected WithEvents labJunk As Label
    Protected WithEvents picIco As PictureBox
    Friend WithEvents tabFilter As Jallavik.Framework.UI.Tabs.TabStrip
    Friend WithEvents P1 As Jallavik.Framework.UI.Tabs.TabStripButton
    Friend WithEvents grdTasks As Jallavik.Framework.UI.List.ucDataListView
    Public WithEvents hlpProv As HelpProvider
    Protected WithEvents barMain As ToolStrip
    Protected WithEvents tbrNew As ToolStripDropDownButton
    Protected WithEvents sep001 As ToolStripSeparator
    Protected WithEvents tbrAction As ToolStripButton
    Protected WithEvents tbrPrint As ToolStripButton
    Protected WithEvents tbrView As ToolStripDropDownButton
    Protected WithEvents mnuDropTiles As ToolStripMenuItem
    Protected WithEvents mnuDropIcons As ToolStripMenuItem
    Protected WithEvents mnuDropList As ToolStripMenuItem
    Protected WithEvents mnuDropDetails As ToolStripMenuItem

End Class
End Namespace
