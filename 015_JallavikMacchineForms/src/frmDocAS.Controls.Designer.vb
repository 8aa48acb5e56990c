Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Macchine.Core.WinManager.Forms
Imports Jallavik.Macchine.Core.WinManager.Interfaces
Imports Jallavik.Framework.UI.Tabs

Partial Class frmDocAS
    Inherits frmDoc
    Implements ISupportsEdit, IWinManagerReferenceWindow, IWinManagerReferenceSelection(Of Datasets.cemfuDataSet.docFTASSchedaVRRow)

    Friend WithEvents panMain As SplitContainer
    Friend WithEvents tvStruttura As TreeView
    Friend WithEvents barStruttura As ToolStrip
    Friend WithEvents buFilterA000 As ToolStripButton
    Friend WithEvents buFilterC000 As ToolStripButton
    Friend WithEvents buFilterC001 As ToolStripButton
    Friend WithEvents buFilterC255 As ToolStripButton
    Friend WithEvents barTitolo As ToolStrip
    Friend WithEvents panStruttura As TableLayoutPanel
    Friend WithEvents labGruppo As Label
    Friend WithEvents comGruppo As Framework.UI.ComboBoxes.ucComboBox
    Friend WithEvents panScheda As SplitContainer
    Friend WithEvents panSchedaRequisito As TableLayoutPanel
    Friend WithEvents panRequisito As Panel
    Friend WithEvents sep001 As ToolStripSeparator
    Friend WithEvents sep002 As ToolStripSeparator
    Friend WithEvents buFilterA255 As ToolStripButton
    Friend WithEvents panIcona As Panel
    Friend WithEvents picIcona As PictureBox
    Friend WithEvents labScheda As Label
    Friend WithEvents il16 As ImageList
    Friend WithEvents tabVR As TabStrip
    Friend WithEvents buVRNew As ToolStripButton
    Friend WithEvents buVROpzioni As ToolStripDropDownButton
    Friend WithEvents mnuVRDel As ToolStripMenuItem
    Friend WithEvents mnuVRDelAll As ToolStripMenuItem
    Friend WithEvents panMainH As SplitContainer
    Friend WithEvents labNormeBC As Label
    Friend WithEvents txtNormeBC As TextBox
    Friend WithEvents mnuVRPictures As ToolStripMenuItem
    Friend WithEvents sepvr1 As ToolStripSeparator
    Friend WithEvents sepvr2 As ToolStripSeparator
    Protected WithEvents diaOpen As OpenFileDialog
    Friend WithEvents sep003 As ToolStripSeparator
    Friend WithEvents buTreeTools As ToolStripDropDownButton
    Friend WithEvents mnuToolsSetApp As ToolStripMenuItem
    Friend WithEvents mnuToolsSetCon As ToolStripMenuItem
    Friend WithEvents mnuToolsSetConS000 As ToolStripMenuItem
    Friend WithEvents mnuToolsSetConS001 As ToolStripMenuItem
    Friend WithEvents mnuToolsSetConS255 As ToolStripMenuItem
    Friend WithEvents mnuToolsSetAppS000 As ToolStripMenuItem
    Friend WithEvents mnuToolsSetAppS001 As ToolStripMenuItem
    Friend WithEvents mnuToolsSetAppS255 As ToolStripMenuItem
    Friend WithEvents labNormeC As Label
    Friend WithEvents txtNormeC As TextBox
    Friend WithEvents txtNormeA As TextBox
    Friend WithEvents labNormeA As Label
    Friend WithEvents diaSave As SaveFileDialog
    Friend WithEvents mnuShowToolTip As ToolStripMenuItem
    Friend WithEvents barFooter As ToolStrip
End Class
