Imports Jallavik.Macchine.Core
Namespace Global.Jallavik.Macchine.App
Partial Class mdiMain
    Inherits System.Windows.Forms.Form

#Region "Controlli"
    Friend WithEvents mnuHelpContents As ToolStripMenuItem
    Friend WithEvents mnuHelp As ToolStripMenuItem
    Friend WithEvents mnuHelpIndex As ToolStripMenuItem
    Friend WithEvents mnuHelpSearch As ToolStripMenuItem
    Friend WithEvents mnuHelpSep01 As ToolStripSeparator
    Friend WithEvents mnuHelpAbout As ToolStripMenuItem
    Friend WithEvents mnuWindowCloseAll As ToolStripMenuItem
    Friend WithEvents mnuWindowDefaultLayout As ToolStripMenuItem
    Friend WithEvents mnuWindow As ToolStripMenuItem
    Friend WithEvents mnuToolCnnOption As ToolStripMenuItem
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents barStatus As StatusStrip
    Friend WithEvents barMain As ToolStrip
    Friend WithEvents buManage As ToolStripButton
    Friend WithEvents buSaveAll As ToolStripButton
    Friend WithEvents barMainSep01 As ToolStripSeparator
    Friend WithEvents mnuFileSep02 As ToolStripSeparator
    Friend WithEvents mnuFileExit As ToolStripMenuItem
    Friend WithEvents mnuFileSep03 As ToolStripSeparator
    Friend WithEvents mnuFilePrintSetup As ToolStripMenuItem
    Friend WithEvents mnuFileSaveAll As ToolStripMenuItem
    Friend WithEvents mnuFileNew As ToolStripMenuItem
    Friend WithEvents mnuFile As ToolStripMenuItem
    Friend WithEvents mnuFileManage As ToolStripMenuItem
    Friend WithEvents mnuFileSep01 As ToolStripSeparator
    Friend WithEvents barMenu As MenuStrip
    Friend WithEvents mnuEdit As ToolStripMenuItem
    Friend WithEvents mnuUndo As ToolStripMenuItem
    Friend WithEvents mnuRedo As ToolStripMenuItem
    Friend WithEvents mnuEditSep01 As ToolStripSeparator
    Friend WithEvents mnuCut As ToolStripMenuItem
    Friend WithEvents mnuCopy As ToolStripMenuItem
    Friend WithEvents mnuPaste As ToolStripMenuItem
    Friend WithEvents mnuEditSep02 As ToolStripSeparator
    Friend WithEvents mnuSelectAll As ToolStripMenuItem
    Friend WithEvents mnuView As ToolStripMenuItem
    Friend WithEvents mnuViewToolBar As ToolStripMenuItem
    Friend WithEvents mnuViewStatusBar As ToolStripMenuItem
    Friend WithEvents mnuStrumenti As ToolStripMenuItem
    Friend WithEvents mnuLocale As ToolStripMenuItem
    Friend WithEvents mnuViewLocaleITA As ToolStripMenuItem
    Friend WithEvents mnuViewLocaleENG As ToolStripMenuItem
    Friend WithEvents mnuDel As ToolStripMenuItem
    Friend WithEvents mnuEditSep03 As ToolStripSeparator
    Friend WithEvents mnuProperties As ToolStripMenuItem
    Friend WithEvents buUndo As ToolStripButton
    Friend WithEvents buRedo As ToolStripButton
    Friend WithEvents barMainSep02 As ToolStripSeparator
    Friend WithEvents buCut As ToolStripButton
    Friend WithEvents buCopy As ToolStripButton
    Friend WithEvents buPaste As ToolStripButton
    Friend WithEvents barMainSep03 As ToolStripSeparator
    Friend WithEvents buProperties As ToolStripButton
    Friend WithEvents barMainSep00 As ToolStripSeparator
    Friend WithEvents buHome As ToolStripButton
    Friend WithEvents buDelete As ToolStripButton
    Friend WithEvents buNew As ToolStripSplitButton
#End Region
End Class
End Namespace
