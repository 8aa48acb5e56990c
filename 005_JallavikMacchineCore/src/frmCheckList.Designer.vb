<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCheckList
    Inherits Jallavik.Framework.UI.Docking.DockContent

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCheckList))
        Me.ContextMenuDock = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuFloating = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDockable = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTabbedDocument = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoHide = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHide = New System.Windows.Forms.ToolStripMenuItem()
        Me.tvCheckList = New System.Windows.Forms.TreeView()
        Me.barManage = New System.Windows.Forms.ToolStrip()
        Me.buNew = New System.Windows.Forms.ToolStripButton()
        Me.buManage = New System.Windows.Forms.ToolStripButton()
        Me.ContextMenuDock.SuspendLayout()
        Me.barManage.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenuDock
        '
        resources.ApplyResources(Me.ContextMenuDock, "ContextMenuDock")
        Me.ContextMenuDock.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFloating, Me.mnuDockable, Me.mnuTabbedDocument, Me.mnuAutoHide, Me.mnuHide})
        Me.ContextMenuDock.Name = "ContextMenuStrip1"
        '
        'mnuFloating
        '
        resources.ApplyResources(Me.mnuFloating, "mnuFloating")
        Me.mnuFloating.CheckOnClick = True
        Me.mnuFloating.Name = "mnuFloating"
        '
        'mnuDockable
        '
        resources.ApplyResources(Me.mnuDockable, "mnuDockable")
        Me.mnuDockable.Checked = True
        Me.mnuDockable.CheckOnClick = True
        Me.mnuDockable.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuDockable.Name = "mnuDockable"
        '
        'mnuTabbedDocument
        '
        resources.ApplyResources(Me.mnuTabbedDocument, "mnuTabbedDocument")
        Me.mnuTabbedDocument.CheckOnClick = True
        Me.mnuTabbedDocument.Name = "mnuTabbedDocument"
        '
        'mnuAutoHide
        '
        resources.ApplyResources(Me.mnuAutoHide, "mnuAutoHide")
        Me.mnuAutoHide.CheckOnClick = True
        Me.mnuAutoHide.Name = "mnuAutoHide"
        '
        'mnuHide
        '
        resources.ApplyResources(Me.mnuHide, "mnuHide")
        Me.mnuHide.CheckOnClick = True
        Me.mnuHide.Name = "mnuHide"
        '
        'tvCheckList
        '
        resources.ApplyResources(Me.tvCheckList, "tvCheckList")
        Me.tvCheckList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvCheckList.HideSelection = False
        Me.tvCheckList.ItemHeight = 18
        Me.tvCheckList.Name = "tvCheckList"
        Me.tvCheckList.TabStop = False
        '
        'barManage
        '
        resources.ApplyResources(Me.barManage, "barManage")
        Me.barManage.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buNew, Me.buManage})
        Me.barManage.Name = "barManage"
        '
        'buNew
        '
        resources.ApplyResources(Me.buNew, "buNew")
        Me.buNew.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrAdds16
        Me.buNew.Name = "buNew"
        '
        'buManage
        '
        resources.ApplyResources(Me.buManage, "buManage")
        Me.buManage.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrManages16
        Me.buManage.Name = "buManage"
        '
        'frmCheckList
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tvCheckList)
        Me.Controls.Add(Me.barManage)
        Me.DockAreas = CType((((((Jallavik.Framework.UI.Docking.DockAreas.Float Or Jallavik.Framework.UI.Docking.DockAreas.DockLeft) _
                    Or Jallavik.Framework.UI.Docking.DockAreas.DockRight) _
                    Or Jallavik.Framework.UI.Docking.DockAreas.DockTop) _
                    Or Jallavik.Framework.UI.Docking.DockAreas.DockBottom) _
                    Or Jallavik.Framework.UI.Docking.DockAreas.Document), Jallavik.Framework.UI.Docking.DockAreas)
        Me.Name = "frmCheckList"
        Me.ShowHint = Jallavik.Framework.UI.Docking.DockState.Unknown
        Me.TabPageContextMenuStrip = Me.ContextMenuDock
        Me.ContextMenuDock.ResumeLayout(False)
        Me.barManage.ResumeLayout(False)
        Me.barManage.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ContextMenuDock As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuFloating As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDockable As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTabbedDocument As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoHide As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHide As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tvCheckList As System.Windows.Forms.TreeView
    Friend WithEvents barManage As System.Windows.Forms.ToolStrip
    Friend WithEvents buNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents buManage As System.Windows.Forms.ToolStripButton
End Class
