Imports System
Imports System.Windows.Forms

Namespace App

Partial Class mdiMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents cDockPanel As WeifenLuo.WinFormsUI.Docking.DockPanel
    Friend WithEvents imgIcons As System.Windows.Forms.ImageList

    Friend WithEvents hlpProv As System.Windows.Forms.HelpProvider
    Friend WithEvents barStatus As System.Windows.Forms.StatusStrip
    Friend WithEvents mnuSplitSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents buDel As System.Windows.Forms.ToolStripButton

    Friend WithEvents buSearch As System.Windows.Forms.ToolStripButton
    Friend WithEvents barMenu As System.Windows.Forms.MenuStrip

    Friend WithEvents mnuFileNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFileSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSaveAs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFilePrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFilePreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFileClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileCloseAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSep4 As System.Windows.Forms.ToolStripSeparator

    Friend WithEvents mnuViewZoom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewZoom25 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewZoom50 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewZoom75 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewZoom100 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewZoom125 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewZoom150 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewZoom200 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewZoom300 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewZoom400 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewZoom500 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuViewInfoMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewInfoMenuRead As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewInfoMenuTitle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewInfoMenuIndex As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnuHelpInd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHelpAbout As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnuSearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtSearch As System.Windows.Forms.ToolStripTextBox

    Friend WithEvents mnuSearchOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSearchAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSearchBase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSearchADRPrat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSearchADRBulk As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSearchAZI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSearchCON As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents panStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents labInfo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents labADR As System.Windows.Forms.ToolStripStatusLabel 'ADR In Status Bar
    Friend WithEvents labProUpd As ToolStripStatusLabel

    Friend WithEvents buSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents buSep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents buSep3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents buSep4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents buSep5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents buSep6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents buSep7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents buSep8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents buSep9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents buSep10 As System.Windows.Forms.ToolStripSeparator

    Friend WithEvents mnuWindowNextForm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWindowPrevForm As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents buZoom As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents buLocale As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents buAboutHelp As System.Windows.Forms.ToolStripDropDownButton

    Friend WithEvents panEditMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents panEditMain As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents mnuFileSep3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFileSendTo As System.Windows.Forms.ToolStripMenuItem

    ' Etichette Help in Barra Status
    Friend WithEvents panMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewMenu As System.Windows.Forms.ToolStripMenuItem

    ' Icone Salva Tutto

    Friend WithEvents bubt As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents buFirst As System.Windows.Forms.ToolStripButton
    Friend WithEvents buPrevious As System.Windows.Forms.ToolStripButton
    Friend WithEvents buNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents buLast As System.Windows.Forms.ToolStripButton
    Friend WithEvents buHome As System.Windows.Forms.ToolStripButton

    Friend WithEvents labTime As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents timTime As System.Windows.Forms.Timer

    Friend WithEvents mnuHelpCheckUpdate As System.Windows.Forms.ToolStripMenuItem = Nothing
    Friend WithEvents mnuHelpFolderUpdate As ToolStripMenuItem = Nothing
    Friend WithEvents mnuHelpDisableUpdate As ToolStripMenuItem = Nothing
    Friend WithEvents mnuHelpSepParam As ToolStripSeparator
    Friend WithEvents mnuHelpEnableUpd As ToolStripMenuItem
    Friend WithEvents mnuHelpDelUpdate As ToolStripMenuItem = Nothing
    Friend WithEvents mnuHelpSepUpd As ToolStripSeparator
    Friend WithEvents mnuViewProxy As ToolStripMenuItem

    Friend WithEvents mnuFileOptions As ToolStripMenuItem
    Friend WithEvents mnuFileSetsRefresh As ToolStripMenuItem
    Friend WithEvents mnuFileSepSets1 As ToolStripSeparator

End Class
End Namespace
