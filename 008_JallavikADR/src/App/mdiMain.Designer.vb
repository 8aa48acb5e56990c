Namespace App
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class mdiMain
    Inherits System.Windows.Forms.Form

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

    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSaveAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSeparator01 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFileSeparator02 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpBak As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpRestore As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpExportSQLite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpImportSQLite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpSeparator01 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFileCloseDocuments As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents buSaveAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewToolBar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewStatusBar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWindowNewWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWindowArrangeIcons As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWindowCascade As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWindowTileHorizontal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWindowTileVertical As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents labDemo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents panMain As System.Windows.Forms.ToolStripPanel
    Friend WithEvents barMain As System.Windows.Forms.ToolStrip
    Friend WithEvents il32 As System.Windows.Forms.ImageList
    Friend WithEvents comOpenDB As System.Windows.Forms.OpenFileDialog
    Friend WithEvents comSaveDB As System.Windows.Forms.SaveFileDialog
    Friend WithEvents sepSearch As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents panDatabase As ToolStripStatusLabel
    Friend WithEvents mnuLocaleITA As ToolStripMenuItem
    Friend WithEvents mnuLocaleENG As ToolStripMenuItem
    Private WithEvents sbrMain As System.Windows.Forms.StatusStrip
    Private WithEvents pnlTasto As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents pnlCaps As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents pnlIns As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents pnlDate As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Private WithEvents panProBar As System.Windows.Forms.ToolStripProgressBar
    Private WithEvents timUpd As System.Windows.Forms.Timer
    Private WithEvents buBuy As System.Windows.Forms.ToolStripButton
    Private WithEvents timKeyMon As System.Windows.Forms.Timer
    Private WithEvents pnlExpired As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents panProText As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents labClipboard As System.Windows.Forms.ToolStripStatusLabel

End Class
End Namespace
