Namespace App
Partial Class mdiMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuFileNewClass As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileNewONU As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSep04 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFileAziende As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileAziendeRubrica As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileAziendeLogin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSep05 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSep06 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFilePrinterSetup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSep07 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFileBackup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileRestore As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSep08 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditRedo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSep09 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSep10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditSelect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewBarMain As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewBarStatus As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSep11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuViewGo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewGoBack As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewGoForward As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSep12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuWin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWinClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWinCloseAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSep14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuWinVer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWinOri As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWinCascade As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWinIcons As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSep15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuWinToolCalcolo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpContents As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpIndex As System.Windows.Forms.ToolStripMenuItem

End Class
End Namespace
