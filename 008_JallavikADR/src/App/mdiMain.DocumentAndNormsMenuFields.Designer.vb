Namespace App
Partial Class mdiMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuHelpSearch As ToolStripMenuItem
    Friend WithEvents mnuSep16 As ToolStripSeparator
    Friend WithEvents mnuHelpNor As ToolStripMenuItem
    Friend WithEvents mnuHelpNor010 As ToolStripMenuItem
    Friend WithEvents mnuHelpNor020 As ToolStripMenuItem
    Friend WithEvents mnuHelpNor040 As ToolStripMenuItem
    Friend WithEvents mnuHelpNor050 As ToolStripMenuItem
    Friend WithEvents mnuSep17 As ToolStripSeparator
    Friend WithEvents mnuHelpNorClassi As ToolStripMenuItem
    Friend WithEvents mnuHelpNorKemler As ToolStripMenuItem
    Friend WithEvents mnuHelpNorCP As ToolStripMenuItem
    Friend WithEvents mnuHelpOnline As ToolStripMenuItem
    Friend WithEvents mnuSep18 As ToolStripSeparator
    Friend WithEvents mnuFileOpen As ToolStripMenuItem
    Friend WithEvents mnuFileOpenArchivio As ToolStripMenuItem
    Friend WithEvents mnuSep01 As ToolStripSeparator
    Friend WithEvents mnuFileOpenRifiuto As ToolStripMenuItem
    Friend WithEvents mnuFileOpenMateria As ToolStripMenuItem
    Friend WithEvents mnuFileOpenCalcolo As ToolStripMenuItem
    Friend WithEvents mnuSep02 As ToolStripSeparator
    Friend WithEvents mnuFileOpenDoc As ToolStripMenuItem
    Friend WithEvents mnuFileOpenTrash As ToolStripMenuItem
    Friend WithEvents mnuFileNewRifiuto As ToolStripMenuItem
    Friend WithEvents mnuFileNewMateria As ToolStripMenuItem
    Friend WithEvents mnuFileNewCalcolo As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator21 As ToolStripSeparator
    Friend WithEvents mnuSep13 As ToolStripSeparator
    Friend WithEvents mnuViewEtichette As ToolStripMenuItem
    Friend WithEvents mnuFileOpenClass As ToolStripMenuItem
    Friend WithEvents mnuSep03 As ToolStripSeparator
    Friend WithEvents tbrNewRifiuto As ToolStripButton
    Friend WithEvents tbrNewMateria As ToolStripButton
    Friend WithEvents tbrNewCalcolo As ToolStripButton
    Friend WithEvents tbrArchivio As ToolStripSplitButton
    Friend WithEvents mnuArchivioMostra As ToolStripMenuItem
    Friend WithEvents mnuSep19 As ToolStripSeparator
    Friend WithEvents mnuArchivioRifiuto As ToolStripMenuItem
    Friend WithEvents mnuArchivioMateria As ToolStripMenuItem
    Friend WithEvents mnuArchivioCalcolo As ToolStripMenuItem
    Friend WithEvents mnuSep20 As ToolStripSeparator
    Friend WithEvents mnuArchivioClass As ToolStripMenuItem
    Friend WithEvents mnuArchivioTrash As ToolStripMenuItem
    Friend WithEvents mnuSep21 As ToolStripSeparator
    Friend WithEvents mnuArchivioDoc As ToolStripMenuItem
End Class
End Namespace
