<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNormativa
    Inherits Framework.UI.Docking.DockContent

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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNormativa))
        Me.ContextMenuDock = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuFloating = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuDockable = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTabbedDocument = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAutoHide = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHide = New System.Windows.Forms.ToolStripMenuItem
        Me.tvNormativa = New System.Windows.Forms.TreeView
        Me.barManage = New System.Windows.Forms.ToolStrip
        Me.buNew = New System.Windows.Forms.ToolStripSplitButton
        Me.buManage = New System.Windows.Forms.ToolStripButton
        Me.ContextMenuDock.SuspendLayout()
        Me.barManage.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenuDock
        '
        Me.ContextMenuDock.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFloating, Me.mnuDockable, Me.mnuTabbedDocument, Me.mnuAutoHide, Me.mnuHide})
        Me.ContextMenuDock.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ContextMenuDock, "ContextMenuDock")
        '
        'mnuFloating
        '
        Me.mnuFloating.CheckOnClick = True
        Me.mnuFloating.Name = "mnuFloating"
        resources.ApplyResources(Me.mnuFloating, "mnuFloating")
        '
        'mnuDockable
        '
        Me.mnuDockable.Checked = True
        Me.mnuDockable.CheckOnClick = True
        Me.mnuDockable.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuDockable.Name = "mnuDockable"
        resources.ApplyResources(Me.mnuDockable, "mnuDockable")
        '
        'mnuTabbedDocument
        '
        Me.mnuTabbedDocument.CheckOnClick = True
        Me.mnuTabbedDocument.Name = "mnuTabbedDocument"
        resources.ApplyResources(Me.mnuTabbedDocument, "mnuTabbedDocument")
        '
        'mnuAutoHide
        '
        Me.mnuAutoHide.CheckOnClick = True
        Me.mnuAutoHide.Name = "mnuAutoHide"
        resources.ApplyResources(Me.mnuAutoHide, "mnuAutoHide")
        '
        'mnuHide
        '
        Me.mnuHide.CheckOnClick = True
        Me.mnuHide.Name = "mnuHide"
        resources.ApplyResources(Me.mnuHide, "mnuHide")
        '
        'tvNormativa
        '
        Me.tvNormativa.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.tvNormativa, "tvNormativa")
        Me.tvNormativa.HideSelection = False
        Me.tvNormativa.ItemHeight = 18
        Me.tvNormativa.Name = "tvNormativa"
        Me.tvNormativa.TabStop = False
        '
        'barManage
        '
        Me.barManage.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buNew, Me.buManage})
        resources.ApplyResources(Me.barManage, "barManage")
        Me.barManage.Name = "barManage"
        '
        'buNew
        '
        Me.buNew.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrAdds16
        resources.ApplyResources(Me.buNew, "buNew")
        Me.buNew.Name = "buNew"
        '
        'buManage
        '
        Me.buManage.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrManages16
        resources.ApplyResources(Me.buManage, "buManage")
        Me.buManage.Name = "buManage"
        '
        'frmNormativa
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tvNormativa)
        Me.Controls.Add(Me.barManage)
        Me.DockAreas = CType(63, Framework.UI.Docking.DockAreas)
        Me.Name = "frmNormativa"
        Me.ShowHint = Framework.UI.Docking.DockState.[Unknown]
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
    Friend WithEvents tvNormativa As System.Windows.Forms.TreeView
    Friend WithEvents barManage As System.Windows.Forms.ToolStrip
    Friend WithEvents buManage As System.Windows.Forms.ToolStripButton
    Friend WithEvents buNew As System.Windows.Forms.ToolStripSplitButton
End Class
