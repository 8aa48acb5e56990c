Namespace App
Partial Class mdiMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents tbrEtichette As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrSep02 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents panArchivio As System.Windows.Forms.Panel
    Friend WithEvents spiMain As System.Windows.Forms.Splitter
    Friend WithEvents tbrSep01 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbrSaveAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents labAzienda As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnuViewHome As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewRSS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpNor030 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbrRubrica As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrSep00 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSep22 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHelpClassificazione As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpDisposizioni As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpQtaLimitate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpGalleria As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCheckUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDelUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSep23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHelpSegnalazioni As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFolderUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisableUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbrHome As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuViewTheme As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewThemeDefault As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSep24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuViewThemeEditor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpPDF As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewRSS01 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewRSS02 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewRSS03 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileReportONU As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbrReportONU As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrSep03 As System.Windows.Forms.ToolStripSeparator
End Class
End Namespace
