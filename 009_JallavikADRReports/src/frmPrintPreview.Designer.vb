<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintPreview
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrintPreview))
        Me.barMenu = New System.Windows.Forms.MenuStrip
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileSetupPrinter = New System.Windows.Forms.ToolStripMenuItem
        Me.sep001 = New System.Windows.Forms.ToolStripSeparator
        Me.sep002 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuFileClose = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem
        Me.sep003 = New System.Windows.Forms.ToolStripSeparator
        Me.panPreview = New System.Windows.Forms.Panel
        Me.diaSetup = New System.Windows.Forms.PageSetupDialog
        Me.barMain = New System.Windows.Forms.ToolStrip
        Me.sep011 = New System.Windows.Forms.ToolStripSeparator
        Me.sep012 = New System.Windows.Forms.ToolStripSeparator
        Me.sep013 = New System.Windows.Forms.ToolStripSeparator
        Me.buClose = New System.Windows.Forms.ToolStripButton
        Me.buPrint = New System.Windows.Forms.ToolStripButton
        Me.buExport = New System.Windows.Forms.ToolStripButton
        Me.buFirstPage = New System.Windows.Forms.ToolStripButton
        Me.buPrevPage = New System.Windows.Forms.ToolStripButton
        Me.buNextPage = New System.Windows.Forms.ToolStripButton
        Me.buLastPage = New System.Windows.Forms.ToolStripButton
        Me.buTree = New System.Windows.Forms.ToolStripButton
        Me.tbrZoom = New System.Windows.Forms.ToolStripSplitButton
        Me.mnuZoomWidth = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuZoomWhole = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuZoom400 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuZoom300 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuZoom200 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuZoom150 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuZoom100 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuZoom75 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuZoom50 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuZoom25 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileExport = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFilePrint = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewFirstPage = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewPrevPage = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewNextPage = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewLastPage = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewTree = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewZoom = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewZoomWidth = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewZoomWhole = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewZoom400 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewZoom300 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewZoom200 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewZoom150 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewZoom100 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewZoom75 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewZoom50 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewZoom25 = New System.Windows.Forms.ToolStripMenuItem
        Me.barMenu.SuspendLayout()
        Me.barMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'barMenu
        '
        resources.ApplyResources(Me.barMenu, "barMenu")
        Me.barMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuView})
        Me.barMenu.Name = "barMenu"
        '
        'mnuFile
        '
        resources.ApplyResources(Me.mnuFile, "mnuFile")
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileSetupPrinter, Me.sep001, Me.mnuFileExport, Me.mnuFilePrint, Me.sep002, Me.mnuFileClose})
        Me.mnuFile.Name = "mnuFile"
        '
        'mnuFileSetupPrinter
        '
        resources.ApplyResources(Me.mnuFileSetupPrinter, "mnuFileSetupPrinter")
        Me.mnuFileSetupPrinter.Name = "mnuFileSetupPrinter"
        '
        'sep001
        '
        resources.ApplyResources(Me.sep001, "sep001")
        Me.sep001.Name = "sep001"
        '
        'sep002
        '
        resources.ApplyResources(Me.sep002, "sep002")
        Me.sep002.Name = "sep002"
        '
        'mnuFileClose
        '
        resources.ApplyResources(Me.mnuFileClose, "mnuFileClose")
        Me.mnuFileClose.Name = "mnuFileClose"
        '
        'mnuView
        '
        resources.ApplyResources(Me.mnuView, "mnuView")
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewFirstPage, Me.mnuViewPrevPage, Me.mnuViewNextPage, Me.mnuViewLastPage, Me.sep003, Me.mnuViewTree, Me.mnuViewZoom})
        Me.mnuView.Name = "mnuView"
        '
        'sep003
        '
        resources.ApplyResources(Me.sep003, "sep003")
        Me.sep003.Name = "sep003"
        '
        'panPreview
        '
        resources.ApplyResources(Me.panPreview, "panPreview")
        Me.panPreview.Name = "panPreview"
        '
        'barMain
        '
        resources.ApplyResources(Me.barMain, "barMain")
        Me.barMain.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.barMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buClose, Me.sep011, Me.buPrint, Me.buExport, Me.sep012, Me.buFirstPage, Me.buPrevPage, Me.buNextPage, Me.buLastPage, Me.sep013, Me.buTree, Me.tbrZoom})
        Me.barMain.Name = "barMain"
        '
        'sep011
        '
        resources.ApplyResources(Me.sep011, "sep011")
        Me.sep011.Name = "sep011"
        '
        'sep012
        '
        resources.ApplyResources(Me.sep012, "sep012")
        Me.sep012.Name = "sep012"
        '
        'sep013
        '
        resources.ApplyResources(Me.sep013, "sep013")
        Me.sep013.Name = "sep013"
        '
        'buClose
        '
        resources.ApplyResources(Me.buClose, "buClose")
        Me.buClose.Image = My.Resources.Resources.tbrDels24
        Me.buClose.Name = "buClose"
        '
        'buPrint
        '
        resources.ApplyResources(Me.buPrint, "buPrint")
        Me.buPrint.Image = My.Resources.Resources.tbrPrints24
        Me.buPrint.Name = "buPrint"
        '
        'buExport
        '
        resources.ApplyResources(Me.buExport, "buExport")
        Me.buExport.Image = My.Resources.Resources.tbrExports24
        Me.buExport.Name = "buExport"
        '
        'buFirstPage
        '
        resources.ApplyResources(Me.buFirstPage, "buFirstPage")
        Me.buFirstPage.Image = My.Resources.Resources.tbrPageFirsts24
        Me.buFirstPage.Name = "buFirstPage"
        '
        'buPrevPage
        '
        resources.ApplyResources(Me.buPrevPage, "buPrevPage")
        Me.buPrevPage.Image = My.Resources.Resources.tbrPagePreviouss24
        Me.buPrevPage.Name = "buPrevPage"
        '
        'buNextPage
        '
        resources.ApplyResources(Me.buNextPage, "buNextPage")
        Me.buNextPage.Image = My.Resources.Resources.tbrPageNexts24
        Me.buNextPage.Name = "buNextPage"
        '
        'buLastPage
        '
        resources.ApplyResources(Me.buLastPage, "buLastPage")
        Me.buLastPage.Image = My.Resources.Resources.tbrPageLasts24
        Me.buLastPage.Name = "buLastPage"
        '
        'buTree
        '
        resources.ApplyResources(Me.buTree, "buTree")
        Me.buTree.CheckOnClick = True
        Me.buTree.Image = My.Resources.Resources.tbrTrees24
        Me.buTree.Name = "buTree"
        '
        'tbrZoom
        '
        resources.ApplyResources(Me.tbrZoom, "tbrZoom")
        Me.tbrZoom.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuZoomWidth, Me.mnuZoomWhole, Me.mnuZoom400, Me.mnuZoom300, Me.mnuZoom200, Me.mnuZoom150, Me.mnuZoom100, Me.mnuZoom75, Me.mnuZoom50, Me.mnuZoom25})
        Me.tbrZoom.Image = My.Resources.Resources.tbrZooms24
        Me.tbrZoom.Name = "tbrZoom"
        Me.tbrZoom.Tag = "1"
        '
        'mnuZoomWidth
        '
        resources.ApplyResources(Me.mnuZoomWidth, "mnuZoomWidth")
        Me.mnuZoomWidth.Name = "mnuZoomWidth"
        Me.mnuZoomWidth.Tag = "1"
        '
        'mnuZoomWhole
        '
        resources.ApplyResources(Me.mnuZoomWhole, "mnuZoomWhole")
        Me.mnuZoomWhole.Name = "mnuZoomWhole"
        Me.mnuZoomWhole.Tag = "2"
        '
        'mnuZoom400
        '
        resources.ApplyResources(Me.mnuZoom400, "mnuZoom400")
        Me.mnuZoom400.Name = "mnuZoom400"
        Me.mnuZoom400.Tag = "400"
        '
        'mnuZoom300
        '
        resources.ApplyResources(Me.mnuZoom300, "mnuZoom300")
        Me.mnuZoom300.Name = "mnuZoom300"
        Me.mnuZoom300.Tag = "300"
        '
        'mnuZoom200
        '
        resources.ApplyResources(Me.mnuZoom200, "mnuZoom200")
        Me.mnuZoom200.Name = "mnuZoom200"
        Me.mnuZoom200.Tag = "200"
        '
        'mnuZoom150
        '
        resources.ApplyResources(Me.mnuZoom150, "mnuZoom150")
        Me.mnuZoom150.Name = "mnuZoom150"
        Me.mnuZoom150.Tag = "150"
        '
        'mnuZoom100
        '
        resources.ApplyResources(Me.mnuZoom100, "mnuZoom100")
        Me.mnuZoom100.Name = "mnuZoom100"
        Me.mnuZoom100.Tag = "100"
        '
        'mnuZoom75
        '
        resources.ApplyResources(Me.mnuZoom75, "mnuZoom75")
        Me.mnuZoom75.Name = "mnuZoom75"
        Me.mnuZoom75.Tag = "75"
        '
        'mnuZoom50
        '
        resources.ApplyResources(Me.mnuZoom50, "mnuZoom50")
        Me.mnuZoom50.Name = "mnuZoom50"
        Me.mnuZoom50.Tag = "50"
        '
        'mnuZoom25
        '
        resources.ApplyResources(Me.mnuZoom25, "mnuZoom25")
        Me.mnuZoom25.Name = "mnuZoom25"
        Me.mnuZoom25.Tag = "25"
        '
        'mnuFileExport
        '
        resources.ApplyResources(Me.mnuFileExport, "mnuFileExport")
        Me.mnuFileExport.Image = My.Resources.Resources.tbrExports16
        Me.mnuFileExport.Name = "mnuFileExport"
        '
        'mnuFilePrint
        '
        resources.ApplyResources(Me.mnuFilePrint, "mnuFilePrint")
        Me.mnuFilePrint.Image = My.Resources.Resources.tbrPrints16
        Me.mnuFilePrint.Name = "mnuFilePrint"
        '
        'mnuViewFirstPage
        '
        resources.ApplyResources(Me.mnuViewFirstPage, "mnuViewFirstPage")
        Me.mnuViewFirstPage.Image = My.Resources.Resources.tbrPageFirsts16
        Me.mnuViewFirstPage.Name = "mnuViewFirstPage"
        '
        'mnuViewPrevPage
        '
        resources.ApplyResources(Me.mnuViewPrevPage, "mnuViewPrevPage")
        Me.mnuViewPrevPage.Image = My.Resources.Resources.tbrPagePreviouss16
        Me.mnuViewPrevPage.Name = "mnuViewPrevPage"
        '
        'mnuViewNextPage
        '
        resources.ApplyResources(Me.mnuViewNextPage, "mnuViewNextPage")
        Me.mnuViewNextPage.Image = My.Resources.Resources.tbrPageNexts16
        Me.mnuViewNextPage.Name = "mnuViewNextPage"
        '
        'mnuViewLastPage
        '
        resources.ApplyResources(Me.mnuViewLastPage, "mnuViewLastPage")
        Me.mnuViewLastPage.Image = My.Resources.Resources.tbrPageLasts16
        Me.mnuViewLastPage.Name = "mnuViewLastPage"
        '
        'mnuViewTree
        '
        resources.ApplyResources(Me.mnuViewTree, "mnuViewTree")
        Me.mnuViewTree.Image = My.Resources.Resources.tbrTrees16
        Me.mnuViewTree.Name = "mnuViewTree"
        '
        'mnuViewZoom
        '
        resources.ApplyResources(Me.mnuViewZoom, "mnuViewZoom")
        Me.mnuViewZoom.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewZoomWidth, Me.mnuViewZoomWhole, Me.mnuViewZoom400, Me.mnuViewZoom300, Me.mnuViewZoom200, Me.mnuViewZoom150, Me.mnuViewZoom100, Me.mnuViewZoom75, Me.mnuViewZoom50, Me.mnuViewZoom25})
        Me.mnuViewZoom.Image = My.Resources.Resources.tbrZooms16
        Me.mnuViewZoom.Name = "mnuViewZoom"
        Me.mnuViewZoom.Tag = "100"
        '
        'mnuViewZoomWidth
        '
        resources.ApplyResources(Me.mnuViewZoomWidth, "mnuViewZoomWidth")
        Me.mnuViewZoomWidth.Name = "mnuViewZoomWidth"
        Me.mnuViewZoomWidth.Tag = "1"
        '
        'mnuViewZoomWhole
        '
        resources.ApplyResources(Me.mnuViewZoomWhole, "mnuViewZoomWhole")
        Me.mnuViewZoomWhole.Name = "mnuViewZoomWhole"
        Me.mnuViewZoomWhole.Tag = "2"
        '
        'mnuViewZoom400
        '
        resources.ApplyResources(Me.mnuViewZoom400, "mnuViewZoom400")
        Me.mnuViewZoom400.Name = "mnuViewZoom400"
        Me.mnuViewZoom400.Tag = "400"
        '
        'mnuViewZoom300
        '
        resources.ApplyResources(Me.mnuViewZoom300, "mnuViewZoom300")
        Me.mnuViewZoom300.Name = "mnuViewZoom300"
        Me.mnuViewZoom300.Tag = "300"
        '
        'mnuViewZoom200
        '
        resources.ApplyResources(Me.mnuViewZoom200, "mnuViewZoom200")
        Me.mnuViewZoom200.Name = "mnuViewZoom200"
        Me.mnuViewZoom200.Tag = "200"
        '
        'mnuViewZoom150
        '
        resources.ApplyResources(Me.mnuViewZoom150, "mnuViewZoom150")
        Me.mnuViewZoom150.Name = "mnuViewZoom150"
        Me.mnuViewZoom150.Tag = "150"
        '
        'mnuViewZoom100
        '
        resources.ApplyResources(Me.mnuViewZoom100, "mnuViewZoom100")
        Me.mnuViewZoom100.Name = "mnuViewZoom100"
        Me.mnuViewZoom100.Tag = "100"
        '
        'mnuViewZoom75
        '
        resources.ApplyResources(Me.mnuViewZoom75, "mnuViewZoom75")
        Me.mnuViewZoom75.Name = "mnuViewZoom75"
        Me.mnuViewZoom75.Tag = "75"
        '
        'mnuViewZoom50
        '
        resources.ApplyResources(Me.mnuViewZoom50, "mnuViewZoom50")
        Me.mnuViewZoom50.Name = "mnuViewZoom50"
        Me.mnuViewZoom50.Tag = "50"
        '
        'mnuViewZoom25
        '
        resources.ApplyResources(Me.mnuViewZoom25, "mnuViewZoom25")
        Me.mnuViewZoom25.Name = "mnuViewZoom25"
        Me.mnuViewZoom25.Tag = "25"
        '
        'frmPrintPreview
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panPreview)
        Me.Controls.Add(Me.barMain)
        Me.Controls.Add(Me.barMenu)
        Me.MainMenuStrip = Me.barMenu
        Me.Name = "frmPrintPreview"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.barMenu.ResumeLayout(False)
        Me.barMenu.PerformLayout()
        Me.barMain.ResumeLayout(False)
        Me.barMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents barMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileSetupPrinter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sep001 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFileExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFilePrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sep002 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuFileClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewFirstPage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewPrevPage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewNextPage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewLastPage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sep003 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuViewZoom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewZoomWidth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewZoomWhole As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewZoom400 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewZoom300 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewZoom200 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewZoom150 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewZoom100 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewZoom75 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewZoom50 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewZoom25 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents panPreview As System.Windows.Forms.Panel
    Friend WithEvents diaSetup As System.Windows.Forms.PageSetupDialog
    Friend WithEvents barMain As System.Windows.Forms.ToolStrip
    Friend WithEvents buClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents sep011 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents buPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents buExport As System.Windows.Forms.ToolStripButton
    Friend WithEvents sep012 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents buFirstPage As System.Windows.Forms.ToolStripButton
    Friend WithEvents buPrevPage As System.Windows.Forms.ToolStripButton
    Friend WithEvents buNextPage As System.Windows.Forms.ToolStripButton
    Friend WithEvents buLastPage As System.Windows.Forms.ToolStripButton
    Friend WithEvents sep013 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents buTree As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrZoom As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents mnuZoomWidth As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuZoomWhole As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuZoom400 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuZoom300 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuZoom200 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuZoom150 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuZoom100 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuZoom75 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuZoom50 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuZoom25 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewTree As System.Windows.Forms.ToolStripMenuItem
End Class
