Imports Jallavik.Framework.UI

Namespace App
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mdiMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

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
    Friend WithEvents buSaveAll As Framework.UI.ToolStripButton
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewToolBar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewStatusBar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWindowNewWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWindowArrangeIcons As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWindowCascade As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWindowTileHorizontal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWindowTileVertical As System.Windows.Forms.ToolStripMenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mdiMain))
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileCloseDocuments = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSaveAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSeparator01 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileSeparator02 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewToolBar = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewStatusBar = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWindowNewWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWindowArrangeIcons = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWindowCascade = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWindowTileHorizontal = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWindowTileVertical = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpBak = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpRestore = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpSeparator01 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHelpExportSQLite = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpImportSQLite = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.buSaveAll = New Framework.UI.ToolStripButton()
        Me.SuspendLayout()
        '
        'cMenu
        '
        Me.cMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuView, Me.mnuWindow, Me.mnuHelp})
        '
        'cToolBar
        '
        Me.cToolBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buSaveAll})
        '
        'mnuFile
        '
        Me.mnuFile.AccessibleName = "File"
        Me.mnuFile.AutoSize = False
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNew, Me.mnuFileCloseDocuments, Me.mnuFileSaveAll, Me.mnuFileSeparator01, Me.mnuFileSeparator02, Me.mnuFileExit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(35, 20)
        Me.mnuFile.Text = "&File"
        '
        'mnuNew
        '
        Me.mnuNew.AccessibleName = "New"
        Me.mnuNew.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNewNew})
        Me.mnuNew.Name = "mnuNew"
        Me.mnuNew.Size = New System.Drawing.Size(166, 22)
        Me.mnuNew.Text = "Nuovo"
        '
        'mnuFileCloseDocuments
        '
        Me.mnuFileCloseDocuments.AccessibleName = "Close"
        Me.mnuFileCloseDocuments.Name = "mnuFileCloseDocuments"
        Me.mnuFileCloseDocuments.Size = New System.Drawing.Size(166, 22)
        Me.mnuFileCloseDocuments.Text = "Chiudi Documenti"
        '
        'mnuFileSaveAll
        '
        Me.mnuFileSaveAll.AccessibleName = "SaveAll"
        Me.mnuFileSaveAll.Name = "mnuFileSaveAll"
        Me.mnuFileSaveAll.Size = New System.Drawing.Size(166, 22)
        Me.mnuFileSaveAll.Text = "Salva Tutto"
        '
        'mnuFileSeparator01
        '
        Me.mnuFileSeparator01.Name = "mnuFileSeparator01"
        Me.mnuFileSeparator01.Size = New System.Drawing.Size(163, 6)
        '
        'mnuFileSeparator02
        '
        Me.mnuFileSeparator02.Name = "mnuFileSeparator02"
        Me.mnuFileSeparator02.Size = New System.Drawing.Size(163, 6)
        '
        'mnuFileExit
        '
        Me.mnuFileExit.AccessibleName = "Exit"
        Me.mnuFileExit.Name = "mnuFileExit"
        Me.mnuFileExit.Size = New System.Drawing.Size(166, 22)
        Me.mnuFileExit.Text = "Esci"
        '
        'mnuView
        '
        Me.mnuView.AccessibleName = "View"
        Me.mnuView.AutoSize = False
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewToolBar, Me.mnuViewStatusBar})
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(41, 20)
        Me.mnuView.Text = "&Vista"
        '
        'mnuViewToolBar
        '
        Me.mnuViewToolBar.AccessibleName = "ToolBar"
        Me.mnuViewToolBar.Name = "mnuViewToolBar"
        Me.mnuViewToolBar.Size = New System.Drawing.Size(152, 22)
        Me.mnuViewToolBar.Text = "&ToolBar"
        '
        'mnuViewStatusBar
        '
        Me.mnuViewStatusBar.AccessibleName = "StatusBar"
        Me.mnuViewStatusBar.Name = "mnuViewStatusBar"
        Me.mnuViewStatusBar.Size = New System.Drawing.Size(152, 22)
        Me.mnuViewStatusBar.Text = "&Barra di stato"
        '
        'mnuWindow
        '
        Me.mnuWindow.AccessibleName = "Window"
        Me.mnuWindow.AutoSize = False
        Me.mnuWindow.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuWindowNewWindow, Me.mnuWindowArrangeIcons, Me.mnuWindowCascade, Me.mnuWindowTileHorizontal, Me.mnuWindowTileVertical})
        Me.mnuWindow.Name = "mnuWindow"
        Me.mnuWindow.Size = New System.Drawing.Size(62, 20)
        Me.mnuWindow.Text = "&Finestra"
        '
        'mnuWindowNewWindow
        '
        Me.mnuWindowNewWindow.AccessibleName = "NewWindow"
        Me.mnuWindowNewWindow.Name = "mnuWindowNewWindow"
        Me.mnuWindowNewWindow.Size = New System.Drawing.Size(174, 22)
        Me.mnuWindowNewWindow.Text = "Nuova finestra"
        '
        'mnuWindowArrangeIcons
        '
        Me.mnuWindowArrangeIcons.AccessibleName = "ArrangeIcons"
        Me.mnuWindowArrangeIcons.Name = "mnuWindowArrangeIcons"
        Me.mnuWindowArrangeIcons.Size = New System.Drawing.Size(174, 22)
        Me.mnuWindowArrangeIcons.Text = "Disponi icone"
        '
        'mnuWindowCascade
        '
        Me.mnuWindowCascade.AccessibleName = "Cascade"
        Me.mnuWindowCascade.Name = "mnuWindowCascade"
        Me.mnuWindowCascade.Size = New System.Drawing.Size(174, 22)
        Me.mnuWindowCascade.Text = "Cascata"
        '
        'mnuWindowTileHorizontal
        '
        Me.mnuWindowTileHorizontal.AccessibleName = "TileHorizontally"
        Me.mnuWindowTileHorizontal.Name = "mnuWindowTileHorizontal"
        Me.mnuWindowTileHorizontal.Size = New System.Drawing.Size(174, 22)
        Me.mnuWindowTileHorizontal.Text = "Mosaico Orizzontale"
        '
        'mnuWindowTileVertical
        '
        Me.mnuWindowTileVertical.AccessibleName = "TileVertically"
        Me.mnuWindowTileVertical.Name = "mnuWindowTileVertical"
        Me.mnuWindowTileVertical.Size = New System.Drawing.Size(174, 22)
        Me.mnuWindowTileVertical.Text = "Mosaico Verticale"
        '
        'mnuHelp
        '
        Me.mnuHelp.AccessibleName = "Help"
        Me.mnuHelp.AutoSize = False
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpBak, Me.mnuHelpRestore, Me.mnuHelpSeparator01, Me.mnuHelpExportSQLite, Me.mnuHelpImportSQLite, Me.mnuHelpNew})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(44, 20)
        Me.mnuHelp.Text = "&Aiuto"
        '
        'mnuHelpBak
        '
        Me.mnuHelpBak.AccessibleName = "BackupDB"
        Me.mnuHelpBak.Name = "mnuHelpBak"
        Me.mnuHelpBak.Size = New System.Drawing.Size(256, 22)
        Me.mnuHelpBak.Text = "Backup del database"
        '
        'mnuHelpRestore
        '
        Me.mnuHelpRestore.AccessibleName = "RestoreDB"
        Me.mnuHelpRestore.Name = "mnuHelpRestore"
        Me.mnuHelpRestore.Size = New System.Drawing.Size(256, 22)
        Me.mnuHelpRestore.Text = "Ripristino archivio"
        '
        'mnuHelpSeparator01
        '
        Me.mnuHelpSeparator01.Name = "mnuHelpSeparator01"
        Me.mnuHelpSeparator01.Size = New System.Drawing.Size(253, 6)
        '
        'mnuHelpExportSQLite
        '
        Me.mnuHelpExportSQLite.AccessibleName = "SQLiteExport"
        Me.mnuHelpExportSQLite.Name = "mnuHelpExportSQLite"
        Me.mnuHelpExportSQLite.Size = New System.Drawing.Size(256, 22)
        Me.mnuHelpExportSQLite.Text = "Importa database SQL Server da: "
        '
        'mnuHelpImportSQLite
        '
        Me.mnuHelpImportSQLite.AccessibleName = "SQLiteImport"
        Me.mnuHelpImportSQLite.Name = "mnuHelpImportSQLite"
        Me.mnuHelpImportSQLite.Size = New System.Drawing.Size(256, 22)
        Me.mnuHelpImportSQLite.Text = "Importa database SQLite da: "
        '
        'mnuHelpNew
        '
        Me.mnuHelpNew.AccessibleName = "New"
        Me.mnuHelpNew.Name = "mnuHelpNew"
        Me.mnuHelpNew.Size = New System.Drawing.Size(256, 22)
        Me.mnuHelpNew.Text = "Nuovo"
        '
        'mnuNewNew
        '
        Me.mnuNewNew.AccessibleName = "New"
        Me.mnuNewNew.Name = "mnuNewNew"
        Me.mnuNewNew.Size = New System.Drawing.Size(98, 22)
        Me.mnuNewNew.Text = "Nuovo"
        '
        'buSaveAll
        '
        Me.buSaveAll.AccessibleName = "SaveAll"
        Me.buSaveAll.Image = CType(resources.GetObject("buSaveAll.Image"), System.Drawing.Image)
        Me.buSaveAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buSaveAll.Name = "buSaveAll"
        Me.buSaveAll.Size = New System.Drawing.Size(23, 22)
        Me.buSaveAll.Text = "buSaveAll"
        Me.buSaveAll.ToolTipText = "Salva Tutto"
        '
        'mdiMain
        '
        Me.AllowMinimize = True
        Me.AllowRelaunch = True
        Me.AllowRestore = True
        Me.AllowStatusBar = True
        Me.AllowSystemMenu = True
        Me.AllowToolBar = True
        Me.ClientSize = New System.Drawing.Size(1363, 577)
        Me.MenuLanguage = Framework.UI.enLanguages.Italian
        Me.Name = "mdiMain"
        Me.ShowExitText = False
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
End Namespace
