Imports Jallavik.Macchine.Core
Namespace Global.Jallavik.Macchine.App
Partial Class mdiMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuNewMacchina As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewProgetto As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewAzienda As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewSep01 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuNewNorma As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnuToolDebug As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnuWindowLastSession As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnuViewHome As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolSep01 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuToolEvents As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolManPericoli As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolManCartelli As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolManUtenti As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolManSezioni As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileBackupDB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileRestoreDB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSep04 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFileTestImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSep05 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents comOpenDB As System.Windows.Forms.OpenFileDialog
    Friend WithEvents comSaveDB As System.Windows.Forms.SaveFileDialog
    Friend WithEvents mnuToolSep00 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuToolManNorme As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewSep01 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuViewReload As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewSep02 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuToolManReport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents panInfo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnuToolProSocieta As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents panDirettiva As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents panDatabase As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents buBuy As System.Windows.Forms.ToolStripButton
    Friend WithEvents diaSetup As System.Windows.Forms.PageSetupDialog
    Friend WithEvents hlpProv As System.Windows.Forms.HelpProvider
    Friend WithEvents mnuHelpSep00 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHelpTopic01 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpTopic02 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpTopic03 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpTopic04 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpTopic05 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpPDF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents panProBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents panProText As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents timUpd As System.Windows.Forms.Timer
    Friend WithEvents mnuHelpSep02 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuCheckUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDelUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpTopic06 As System.Windows.Forms.ToolStripMenuItem

End Class
End Namespace
