Imports Jallavik.Macchine.Core
Namespace Global.Jallavik.Macchine.App
Partial Class mdiMain
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mdiMain))
        Me.barMenu = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileManage = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSep01 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileSaveAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSep02 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFilePrintSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSep03 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileBackupDB = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileRestoreDB = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSep04 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileExportCEM = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileExportMacchina = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileExportNorma = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSep11 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileExportCollection = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileImportCEM = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileImportMacchina = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileImportNorma = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSep12 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileImportCollection = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileTestImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSep05 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUndo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRedo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditSep01 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditSep02 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditSep03 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewToolBar = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewStatusBar = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewSep04 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuViewArchivio = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewNormativa = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewCheckList = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewFileSharing = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewSep01 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuViewHome = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewReload = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewSep02 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuViewTheme = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewThemeDefault = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewSep03 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuViewThemeEditor = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewTooltip = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewTooltipNone = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewTooltipSep01 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuViewTooltipNormal = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewTooltipDetails = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewTooltipPictureAndDetails = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLocale = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewLocaleITA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewLocaleENG = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStrumenti = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolManNorme = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolManCheckList = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolManPericoli = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolManCartelli = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolManSchemi = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolManSezioni = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolManUtenti = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolSep00 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuToolProSocieta = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolManModelli = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolManFileSharing = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolSep02 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuToolCnnOption = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolTaskScheduler = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolEvents = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolDebug = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolSep01 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuToolManReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWindowDefaultLayout = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWindowLastSession = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWindowStoreCurrentSession = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWindowClosedInSession = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWindowClosedInSessionDummyItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuWindowCloseAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpContents = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpIndex = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpPDF = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpSep02 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCheckUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFolderUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDelUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDisableUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpSep00 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHelpTopic01 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpTopic02 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpTopic06 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpTopic03 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpTopic04 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpTopic05 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpTopic07 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpSep01 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHelpSegnalazioni = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtSearch = New System.Windows.Forms.ToolStripTextBox()
        Me.barMain = New System.Windows.Forms.ToolStrip()
        Me.buNew = New System.Windows.Forms.ToolStripSplitButton()
        Me.mnuNewMacchina = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewProgetto = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewAzienda = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewSep01 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuNewNorma = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewCheckList = New System.Windows.Forms.ToolStripMenuItem()
        Me.buManage = New System.Windows.Forms.ToolStripButton()
        Me.buHome = New System.Windows.Forms.ToolStripButton()
        Me.barMainSep00 = New System.Windows.Forms.ToolStripSeparator()
        Me.buSaveAll = New System.Windows.Forms.ToolStripButton()
        Me.barMainSep01 = New System.Windows.Forms.ToolStripSeparator()
        Me.buUndo = New System.Windows.Forms.ToolStripButton()
        Me.buRedo = New System.Windows.Forms.ToolStripButton()
        Me.barMainSep02 = New System.Windows.Forms.ToolStripSeparator()
        Me.buCut = New System.Windows.Forms.ToolStripButton()
        Me.buCopy = New System.Windows.Forms.ToolStripButton()
        Me.buPaste = New System.Windows.Forms.ToolStripButton()
        Me.barMainSep03 = New System.Windows.Forms.ToolStripSeparator()
        Me.buDelete = New System.Windows.Forms.ToolStripButton()
        Me.buProperties = New System.Windows.Forms.ToolStripButton()
        Me.buBuy = New System.Windows.Forms.ToolStripButton()
        Me.barStatus = New System.Windows.Forms.StatusStrip()
        Me.panInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.panProText = New System.Windows.Forms.ToolStripStatusLabel()
        Me.panProBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.panDirettiva = New System.Windows.Forms.ToolStripStatusLabel()
        Me.panUtente = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuUserRelogin = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUserProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.panDatabase = New System.Windows.Forms.ToolStripStatusLabel()
        Me.buLocale = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuLocaleITA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLocaleENG = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.comOpenDB = New System.Windows.Forms.OpenFileDialog()
        Me.comSaveDB = New System.Windows.Forms.SaveFileDialog()
        Me.diaSetup = New System.Windows.Forms.PageSetupDialog()
        Me.hlpProv = New System.Windows.Forms.HelpProvider()
        Me.timUpd = New System.Windows.Forms.Timer(Me.components)
        Me.barMenu.SuspendLayout()
        Me.barMain.SuspendLayout()
        Me.barStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'barMenu
        '
        Me.hlpProv.SetHelpKeyword(Me.barMenu, resources.GetString("barMenu.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.barMenu, CType(resources.GetObject("barMenu.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.barMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuEdit, Me.mnuView, Me.mnuStrumenti, Me.mnuWindow, Me.mnuHelp, Me.txtSearch})
        resources.ApplyResources(Me.barMenu, "barMenu")
        Me.barMenu.MdiWindowListItem = Me.mnuWindow
        Me.barMenu.Name = "barMenu"
        Me.hlpProv.SetShowHelp(Me.barMenu, CType(resources.GetObject("barMenu.ShowHelp"), Boolean))
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileNew, Me.mnuFileManage, Me.mnuFileSep01, Me.mnuFileSaveAll, Me.mnuFileSep02, Me.mnuFilePrintSetup, Me.mnuFileSep03, Me.mnuFileBackupDB, Me.mnuFileRestoreDB, Me.mnuFileSep04, Me.mnuFileExportCEM, Me.mnuFileImportCEM, Me.mnuFileTestImport, Me.mnuFileSep05, Me.mnuFileExit})
        Me.mnuFile.Name = "mnuFile"
        resources.ApplyResources(Me.mnuFile, "mnuFile")
        '
        'mnuFileNew
        '
        Me.mnuFileNew.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrNewWizards16
        resources.ApplyResources(Me.mnuFileNew, "mnuFileNew")
        Me.mnuFileNew.Name = "mnuFileNew"
        '
        'mnuFileManage
        '
        Me.mnuFileManage.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrManages16
        resources.ApplyResources(Me.mnuFileManage, "mnuFileManage")
        Me.mnuFileManage.Name = "mnuFileManage"
        '
        'mnuFileSep01
        '
        Me.mnuFileSep01.Name = "mnuFileSep01"
        resources.ApplyResources(Me.mnuFileSep01, "mnuFileSep01")
        '
        'mnuFileSaveAll
        '
        resources.ApplyResources(Me.mnuFileSaveAll, "mnuFileSaveAll")
        Me.mnuFileSaveAll.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrSaveAlls16
        Me.mnuFileSaveAll.Name = "mnuFileSaveAll"
        '
        'mnuFileSep02
        '
        Me.mnuFileSep02.Name = "mnuFileSep02"
        resources.ApplyResources(Me.mnuFileSep02, "mnuFileSep02")
        '
        'mnuFilePrintSetup
        '
        Me.mnuFilePrintSetup.Image = Global.Jallavik.Macchine.Core.Resources.Resources.mnuFilePrintSetups16
        Me.mnuFilePrintSetup.Name = "mnuFilePrintSetup"
        resources.ApplyResources(Me.mnuFilePrintSetup, "mnuFilePrintSetup")
        '
        'mnuFileSep03
        '
        Me.mnuFileSep03.Name = "mnuFileSep03"
        resources.ApplyResources(Me.mnuFileSep03, "mnuFileSep03")
        '
        'mnuFileBackupDB
        '
        Me.mnuFileBackupDB.Image = Global.Jallavik.Macchine.Core.Resources.Resources.mnuFileBackupDBs16
        Me.mnuFileBackupDB.Name = "mnuFileBackupDB"
        resources.ApplyResources(Me.mnuFileBackupDB, "mnuFileBackupDB")
        '
        'mnuFileRestoreDB
        '
        Me.mnuFileRestoreDB.Image = Global.Jallavik.Macchine.Core.Resources.Resources.mnuFileRestoreDBs16
        Me.mnuFileRestoreDB.Name = "mnuFileRestoreDB"
        resources.ApplyResources(Me.mnuFileRestoreDB, "mnuFileRestoreDB")
        '
        'mnuFileSep04
        '
        Me.mnuFileSep04.Name = "mnuFileSep04"
        resources.ApplyResources(Me.mnuFileSep04, "mnuFileSep04")
        '
        'mnuFileExportCEM
        '
        Me.mnuFileExportCEM.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileExportMacchina, Me.mnuFileExportNorma, Me.mnuFileSep11, Me.mnuFileExportCollection})
        Me.mnuFileExportCEM.Name = "mnuFileExportCEM"
        resources.ApplyResources(Me.mnuFileExportCEM, "mnuFileExportCEM")
        '
        'mnuFileExportMacchina
        '
        Me.mnuFileExportMacchina.Name = "mnuFileExportMacchina"
        resources.ApplyResources(Me.mnuFileExportMacchina, "mnuFileExportMacchina")
        '
        'mnuFileExportNorma
        '
        Me.mnuFileExportNorma.Name = "mnuFileExportNorma"
        resources.ApplyResources(Me.mnuFileExportNorma, "mnuFileExportNorma")
        '
        'mnuFileSep11
        '
        Me.mnuFileSep11.Name = "mnuFileSep11"
        resources.ApplyResources(Me.mnuFileSep11, "mnuFileSep11")
        '
        'mnuFileExportCollection
        '
        Me.mnuFileExportCollection.Name = "mnuFileExportCollection"
        resources.ApplyResources(Me.mnuFileExportCollection, "mnuFileExportCollection")
        '
        'mnuFileImportCEM
        '
        Me.mnuFileImportCEM.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileImportMacchina, Me.mnuFileImportNorma, Me.mnuFileSep12, Me.mnuFileImportCollection})
        Me.mnuFileImportCEM.Name = "mnuFileImportCEM"
        resources.ApplyResources(Me.mnuFileImportCEM, "mnuFileImportCEM")
        '
        'mnuFileImportMacchina
        '
        Me.mnuFileImportMacchina.Name = "mnuFileImportMacchina"
        resources.ApplyResources(Me.mnuFileImportMacchina, "mnuFileImportMacchina")
        '
        'mnuFileImportNorma
        '
        Me.mnuFileImportNorma.Name = "mnuFileImportNorma"
        resources.ApplyResources(Me.mnuFileImportNorma, "mnuFileImportNorma")
        '
        'mnuFileSep12
        '
        Me.mnuFileSep12.Name = "mnuFileSep12"
        resources.ApplyResources(Me.mnuFileSep12, "mnuFileSep12")
        '
        'mnuFileImportCollection
        '
        Me.mnuFileImportCollection.Name = "mnuFileImportCollection"
        resources.ApplyResources(Me.mnuFileImportCollection, "mnuFileImportCollection")
        '
        'mnuFileTestImport
        '
        Me.mnuFileTestImport.Name = "mnuFileTestImport"
        resources.ApplyResources(Me.mnuFileTestImport, "mnuFileTestImport")
        '
        'mnuFileSep05
        '
        Me.mnuFileSep05.Name = "mnuFileSep05"
        resources.ApplyResources(Me.mnuFileSep05, "mnuFileSep05")
        '
        'mnuFileExit
        '
        Me.mnuFileExit.MergeIndex = 1
        Me.mnuFileExit.Name = "mnuFileExit"
        resources.ApplyResources(Me.mnuFileExit, "mnuFileExit")
        '
        'mnuEdit
        '
        Me.mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuUndo, Me.mnuRedo, Me.mnuEditSep01, Me.mnuCut, Me.mnuCopy, Me.mnuPaste, Me.mnuEditSep02, Me.mnuDel, Me.mnuSelectAll, Me.mnuEditSep03, Me.mnuProperties})
        Me.mnuEdit.Name = "mnuEdit"
        resources.ApplyResources(Me.mnuEdit, "mnuEdit")
        '
        'mnuUndo
        '
        Me.mnuUndo.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrUndos16
        resources.ApplyResources(Me.mnuUndo, "mnuUndo")
        Me.mnuUndo.Name = "mnuUndo"
        Me.mnuUndo.Tag = "0"
        '
        'mnuRedo
        '
        Me.mnuRedo.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrRedos16
        resources.ApplyResources(Me.mnuRedo, "mnuRedo")
        Me.mnuRedo.Name = "mnuRedo"
        Me.mnuRedo.Tag = "1"
        '
        'mnuEditSep01
        '
        Me.mnuEditSep01.Name = "mnuEditSep01"
        resources.ApplyResources(Me.mnuEditSep01, "mnuEditSep01")
        Me.mnuEditSep01.Tag = "2"
        '
        'mnuCut
        '
        Me.mnuCut.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrCuts16
        resources.ApplyResources(Me.mnuCut, "mnuCut")
        Me.mnuCut.Name = "mnuCut"
        Me.mnuCut.Tag = "3"
        '
        'mnuCopy
        '
        Me.mnuCopy.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrCopys16
        resources.ApplyResources(Me.mnuCopy, "mnuCopy")
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.Tag = "4"
        '
        'mnuPaste
        '
        Me.mnuPaste.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrPastes16
        resources.ApplyResources(Me.mnuPaste, "mnuPaste")
        Me.mnuPaste.Name = "mnuPaste"
        Me.mnuPaste.Tag = "5"
        '
        'mnuEditSep02
        '
        Me.mnuEditSep02.Name = "mnuEditSep02"
        resources.ApplyResources(Me.mnuEditSep02, "mnuEditSep02")
        Me.mnuEditSep02.Tag = "6"
        '
        'mnuDel
        '
        Me.mnuDel.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrDels16
        Me.mnuDel.Name = "mnuDel"
        resources.ApplyResources(Me.mnuDel, "mnuDel")
        Me.mnuDel.Tag = "7"
        '
        'mnuSelectAll
        '
        Me.mnuSelectAll.Name = "mnuSelectAll"
        resources.ApplyResources(Me.mnuSelectAll, "mnuSelectAll")
        Me.mnuSelectAll.Tag = "8"
        '
        'mnuEditSep03
        '
        Me.mnuEditSep03.Name = "mnuEditSep03"
        resources.ApplyResources(Me.mnuEditSep03, "mnuEditSep03")
        Me.mnuEditSep03.Tag = "9"
        '
        'mnuProperties
        '
        Me.mnuProperties.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrPros16
        Me.mnuProperties.Name = "mnuProperties"
        resources.ApplyResources(Me.mnuProperties, "mnuProperties")
        Me.mnuProperties.Tag = "10"
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewToolBar, Me.mnuViewStatusBar, Me.mnuViewSep04, Me.mnuViewArchivio, Me.mnuViewNormativa, Me.mnuViewCheckList, Me.mnuViewFileSharing, Me.mnuViewSep01, Me.mnuViewHome, Me.mnuViewReload, Me.mnuViewSep02, Me.mnuViewTheme, Me.mnuViewTooltip, Me.mnuLocale})
        Me.mnuView.Name = "mnuView"
        resources.ApplyResources(Me.mnuView, "mnuView")
        '
        'mnuViewToolBar
        '
        Me.mnuViewToolBar.Checked = True
        Me.mnuViewToolBar.CheckOnClick = True
        Me.mnuViewToolBar.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuViewToolBar.Name = "mnuViewToolBar"
        resources.ApplyResources(Me.mnuViewToolBar, "mnuViewToolBar")
        '
        'mnuViewStatusBar
        '
        Me.mnuViewStatusBar.Checked = True
        Me.mnuViewStatusBar.CheckOnClick = True
        Me.mnuViewStatusBar.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuViewStatusBar.Name = "mnuViewStatusBar"
        resources.ApplyResources(Me.mnuViewStatusBar, "mnuViewStatusBar")
        '
        'mnuViewSep04
        '
        Me.mnuViewSep04.Name = "mnuViewSep04"
        resources.ApplyResources(Me.mnuViewSep04, "mnuViewSep04")
        '
        'mnuViewArchivio
        '
        Me.mnuViewArchivio.Checked = True
        Me.mnuViewArchivio.CheckOnClick = True
        Me.mnuViewArchivio.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuViewArchivio.Name = "mnuViewArchivio"
        resources.ApplyResources(Me.mnuViewArchivio, "mnuViewArchivio")
        '
        'mnuViewNormativa
        '
        Me.mnuViewNormativa.Checked = True
        Me.mnuViewNormativa.CheckOnClick = True
        Me.mnuViewNormativa.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuViewNormativa.Name = "mnuViewNormativa"
        resources.ApplyResources(Me.mnuViewNormativa, "mnuViewNormativa")
        '
        'mnuViewCheckList
        '
        Me.mnuViewCheckList.Checked = True
        Me.mnuViewCheckList.CheckOnClick = True
        Me.mnuViewCheckList.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuViewCheckList.Name = "mnuViewCheckList"
        resources.ApplyResources(Me.mnuViewCheckList, "mnuViewCheckList")
        '
        'mnuViewFileSharing
        '
        Me.mnuViewFileSharing.CheckOnClick = True
        Me.mnuViewFileSharing.Name = "mnuViewFileSharing"
        resources.ApplyResources(Me.mnuViewFileSharing, "mnuViewFileSharing")
        '
        'mnuViewSep01
        '
        Me.mnuViewSep01.Name = "mnuViewSep01"
        resources.ApplyResources(Me.mnuViewSep01, "mnuViewSep01")
        '
        'mnuViewHome
        '
        Me.mnuViewHome.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrHomes16
        Me.mnuViewHome.Name = "mnuViewHome"
        resources.ApplyResources(Me.mnuViewHome, "mnuViewHome")
        '
        'mnuViewReload
        '
        Me.mnuViewReload.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrRefreshs16
        Me.mnuViewReload.Name = "mnuViewReload"
        resources.ApplyResources(Me.mnuViewReload, "mnuViewReload")
        '
        'mnuViewSep02
        '
        Me.mnuViewSep02.Name = "mnuViewSep02"
        resources.ApplyResources(Me.mnuViewSep02, "mnuViewSep02")
        '
        'mnuViewTheme
        '
        Me.mnuViewTheme.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewThemeDefault, Me.mnuViewSep03, Me.mnuViewThemeEditor})
        Me.mnuViewTheme.Name = "mnuViewTheme"
        resources.ApplyResources(Me.mnuViewTheme, "mnuViewTheme")
        '
        'mnuViewThemeDefault
        '
        Me.mnuViewThemeDefault.Name = "mnuViewThemeDefault"
        resources.ApplyResources(Me.mnuViewThemeDefault, "mnuViewThemeDefault")
        Me.mnuViewThemeDefault.Tag = "Redmond2007"
        '
        'mnuViewSep03
        '
        Me.mnuViewSep03.Name = "mnuViewSep03"
        resources.ApplyResources(Me.mnuViewSep03, "mnuViewSep03")
        '
        'mnuViewThemeEditor
        '
        Me.mnuViewThemeEditor.Image = Global.Jallavik.Macchine.Core.Resources.Resources.palettes16
        Me.mnuViewThemeEditor.Name = "mnuViewThemeEditor"
        resources.ApplyResources(Me.mnuViewThemeEditor, "mnuViewThemeEditor")
        '
        'mnuViewTooltip
        '
        Me.mnuViewTooltip.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewTooltipNone, Me.mnuViewTooltipSep01, Me.mnuViewTooltipNormal, Me.mnuViewTooltipDetails, Me.mnuViewTooltipPictureAndDetails})
        Me.mnuViewTooltip.Name = "mnuViewTooltip"
        resources.ApplyResources(Me.mnuViewTooltip, "mnuViewTooltip")
        '
        'mnuViewTooltipNone
        '
        Me.mnuViewTooltipNone.Name = "mnuViewTooltipNone"
        resources.ApplyResources(Me.mnuViewTooltipNone, "mnuViewTooltipNone")
        Me.mnuViewTooltipNone.Tag = "0"
        '
        'mnuViewTooltipSep01
        '
        Me.mnuViewTooltipSep01.Name = "mnuViewTooltipSep01"
        resources.ApplyResources(Me.mnuViewTooltipSep01, "mnuViewTooltipSep01")
        '
        'mnuViewTooltipNormal
        '
        Me.mnuViewTooltipNormal.Name = "mnuViewTooltipNormal"
        resources.ApplyResources(Me.mnuViewTooltipNormal, "mnuViewTooltipNormal")
        Me.mnuViewTooltipNormal.Tag = "1"
        '
        'mnuViewTooltipDetails
        '
        Me.mnuViewTooltipDetails.Name = "mnuViewTooltipDetails"
        resources.ApplyResources(Me.mnuViewTooltipDetails, "mnuViewTooltipDetails")
        Me.mnuViewTooltipDetails.Tag = "2"
        '
        'mnuViewTooltipPictureAndDetails
        '
        Me.mnuViewTooltipPictureAndDetails.Name = "mnuViewTooltipPictureAndDetails"
        resources.ApplyResources(Me.mnuViewTooltipPictureAndDetails, "mnuViewTooltipPictureAndDetails")
        Me.mnuViewTooltipPictureAndDetails.Tag = "3"
        '
        'mnuLocale
        '
        Me.mnuLocale.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewLocaleITA, Me.mnuViewLocaleENG})
        Me.mnuLocale.Name = "mnuLocale"
        resources.ApplyResources(Me.mnuLocale, "mnuLocale")
        '
        'mnuViewLocaleITA
        '
        Me.mnuViewLocaleITA.Image = Global.Jallavik.Macchine.Core.Resources.Resources.mnuLocaleITs16
        Me.mnuViewLocaleITA.Name = "mnuViewLocaleITA"
        resources.ApplyResources(Me.mnuViewLocaleITA, "mnuViewLocaleITA")
        '
        'mnuViewLocaleENG
        '
        Me.mnuViewLocaleENG.Image = Global.Jallavik.Macchine.Core.Resources.Resources.mnuLocaleENs16
        Me.mnuViewLocaleENG.Name = "mnuViewLocaleENG"
        resources.ApplyResources(Me.mnuViewLocaleENG, "mnuViewLocaleENG")
        '
        'mnuStrumenti
        '
        Me.mnuStrumenti.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolManNorme, Me.mnuToolManCheckList, Me.mnuToolManPericoli, Me.mnuToolManCartelli, Me.mnuToolManSchemi, Me.mnuToolManSezioni, Me.mnuToolManUtenti, Me.mnuToolSep00, Me.mnuToolProSocieta, Me.mnuToolManModelli, Me.mnuToolManFileSharing, Me.mnuToolSep02, Me.mnuToolCnnOption, Me.mnuToolTaskScheduler, Me.mnuToolEvents, Me.mnuToolDebug, Me.mnuToolSep01, Me.mnuToolManReport})
        Me.mnuStrumenti.Name = "mnuStrumenti"
        resources.ApplyResources(Me.mnuStrumenti, "mnuStrumenti")
        '
        'mnuToolManNorme
        '
        Me.mnuToolManNorme.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrNormes16
        Me.mnuToolManNorme.Name = "mnuToolManNorme"
        resources.ApplyResources(Me.mnuToolManNorme, "mnuToolManNorme")
        '
        'mnuToolManCheckList
        '
        Me.mnuToolManCheckList.Image = Global.Jallavik.Macchine.Core.Resources.Resources.mnuToolCheckLists16
        Me.mnuToolManCheckList.Name = "mnuToolManCheckList"
        resources.ApplyResources(Me.mnuToolManCheckList, "mnuToolManCheckList")
        '
        'mnuToolManPericoli
        '
        Me.mnuToolManPericoli.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrManPericolis16
        Me.mnuToolManPericoli.Name = "mnuToolManPericoli"
        resources.ApplyResources(Me.mnuToolManPericoli, "mnuToolManPericoli")
        '
        'mnuToolManCartelli
        '
        Me.mnuToolManCartelli.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrManSegnaletica16
        Me.mnuToolManCartelli.Name = "mnuToolManCartelli"
        resources.ApplyResources(Me.mnuToolManCartelli, "mnuToolManCartelli")
        '
        'mnuToolManSchemi
        '
        Me.mnuToolManSchemi.Image = Global.Jallavik.Macchine.Core.Resources.Resources.mnuToolManSchemis16
        Me.mnuToolManSchemi.Name = "mnuToolManSchemi"
        resources.ApplyResources(Me.mnuToolManSchemi, "mnuToolManSchemi")
        '
        'mnuToolManSezioni
        '
        Me.mnuToolManSezioni.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrManSezionis16
        Me.mnuToolManSezioni.Name = "mnuToolManSezioni"
        resources.ApplyResources(Me.mnuToolManSezioni, "mnuToolManSezioni")
        '
        'mnuToolManUtenti
        '
        Me.mnuToolManUtenti.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrManUtentis16
        Me.mnuToolManUtenti.Name = "mnuToolManUtenti"
        resources.ApplyResources(Me.mnuToolManUtenti, "mnuToolManUtenti")
        '
        'mnuToolSep00
        '
        Me.mnuToolSep00.Name = "mnuToolSep00"
        resources.ApplyResources(Me.mnuToolSep00, "mnuToolSep00")
        '
        'mnuToolProSocieta
        '
        Me.mnuToolProSocieta.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrSocietas16
        Me.mnuToolProSocieta.Name = "mnuToolProSocieta"
        resources.ApplyResources(Me.mnuToolProSocieta, "mnuToolProSocieta")
        '
        'mnuToolManModelli
        '
        Me.mnuToolManModelli.Image = Global.Jallavik.Macchine.Core.Resources.Resources.TextModels16
        Me.mnuToolManModelli.Name = "mnuToolManModelli"
        resources.ApplyResources(Me.mnuToolManModelli, "mnuToolManModelli")
        '
        'mnuToolManFileSharing
        '
        Me.mnuToolManFileSharing.Image = Global.Jallavik.Macchine.Core.Resources.Resources.FileSharings16
        Me.mnuToolManFileSharing.Name = "mnuToolManFileSharing"
        resources.ApplyResources(Me.mnuToolManFileSharing, "mnuToolManFileSharing")
        '
        'mnuToolSep02
        '
        Me.mnuToolSep02.Name = "mnuToolSep02"
        resources.ApplyResources(Me.mnuToolSep02, "mnuToolSep02")
        '
        'mnuToolCnnOption
        '
        Me.mnuToolCnnOption.Image = Global.Jallavik.Macchine.Core.Resources.Resources.mnuToolCnnOptionss16
        Me.mnuToolCnnOption.Name = "mnuToolCnnOption"
        resources.ApplyResources(Me.mnuToolCnnOption, "mnuToolCnnOption")
        '
        'mnuToolTaskScheduler
        '
        Me.mnuToolTaskScheduler.Image = Global.Jallavik.Macchine.Core.Resources.Resources.frmTaskSchedulers16
        Me.mnuToolTaskScheduler.Name = "mnuToolTaskScheduler"
        resources.ApplyResources(Me.mnuToolTaskScheduler, "mnuToolTaskScheduler")
        '
        'mnuToolEvents
        '
        Me.mnuToolEvents.Image = Global.Jallavik.Macchine.Core.Resources.Resources.frmGlobalLoggers16
        Me.mnuToolEvents.Name = "mnuToolEvents"
        resources.ApplyResources(Me.mnuToolEvents, "mnuToolEvents")
        '
        'mnuToolDebug
        '
        Me.mnuToolDebug.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrBugs16
        Me.mnuToolDebug.Name = "mnuToolDebug"
        resources.ApplyResources(Me.mnuToolDebug, "mnuToolDebug")
        '
        'mnuToolSep01
        '
        Me.mnuToolSep01.Name = "mnuToolSep01"
        resources.ApplyResources(Me.mnuToolSep01, "mnuToolSep01")
        '
        'mnuToolManReport
        '
        Me.mnuToolManReport.Name = "mnuToolManReport"
        resources.ApplyResources(Me.mnuToolManReport, "mnuToolManReport")
        '
        'mnuWindow
        '
        Me.mnuWindow.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuWindowDefaultLayout, Me.mnuWindowLastSession, Me.mnuWindowStoreCurrentSession, Me.mnuWindowClosedInSession, Me.ToolStripSeparator1, Me.mnuWindowCloseAll})
        Me.mnuWindow.Name = "mnuWindow"
        resources.ApplyResources(Me.mnuWindow, "mnuWindow")
        '
        'mnuWindowDefaultLayout
        '
        Me.mnuWindowDefaultLayout.Name = "mnuWindowDefaultLayout"
        resources.ApplyResources(Me.mnuWindowDefaultLayout, "mnuWindowDefaultLayout")
        '
        'mnuWindowLastSession
        '
        Me.mnuWindowLastSession.Image = Global.Jallavik.Macchine.Core.Resources.Resources.mnuWindowLastSessions16
        Me.mnuWindowLastSession.Name = "mnuWindowLastSession"
        resources.ApplyResources(Me.mnuWindowLastSession, "mnuWindowLastSession")
        '
        'mnuWindowStoreCurrentSession
        '
        Me.mnuWindowStoreCurrentSession.Image = Global.Jallavik.Macchine.Core.Resources.Resources.mnuWindowStoreCurrentSessions16
        Me.mnuWindowStoreCurrentSession.Name = "mnuWindowStoreCurrentSession"
        resources.ApplyResources(Me.mnuWindowStoreCurrentSession, "mnuWindowStoreCurrentSession")
        '
        'mnuWindowClosedInSession
        '
        Me.mnuWindowClosedInSession.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuWindowClosedInSessionDummyItem})
        Me.mnuWindowClosedInSession.Name = "mnuWindowClosedInSession"
        resources.ApplyResources(Me.mnuWindowClosedInSession, "mnuWindowClosedInSession")
        '
        'mnuWindowClosedInSessionDummyItem
        '
        resources.ApplyResources(Me.mnuWindowClosedInSessionDummyItem, "mnuWindowClosedInSessionDummyItem")
        Me.mnuWindowClosedInSessionDummyItem.Name = "mnuWindowClosedInSessionDummyItem"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'mnuWindowCloseAll
        '
        Me.mnuWindowCloseAll.Image = Global.Jallavik.Macchine.Core.Resources.Resources.mnuWindowCloseAlls16
        Me.mnuWindowCloseAll.Name = "mnuWindowCloseAll"
        resources.ApplyResources(Me.mnuWindowCloseAll, "mnuWindowCloseAll")
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpContents, Me.mnuHelpIndex, Me.mnuHelpSearch, Me.mnuHelpPDF, Me.mnuHelpSep02, Me.mnuCheckUpdate, Me.mnuFolderUpdate, Me.mnuDelUpdate, Me.mnuDisableUpdate, Me.mnuHelpSep00, Me.mnuHelpTopic01, Me.mnuHelpTopic02, Me.mnuHelpTopic06, Me.mnuHelpTopic03, Me.mnuHelpTopic04, Me.mnuHelpTopic05, Me.mnuHelpTopic07, Me.mnuHelpSep01, Me.mnuHelpSegnalazioni, Me.mnuHelpAbout})
        Me.mnuHelp.Name = "mnuHelp"
        resources.ApplyResources(Me.mnuHelp, "mnuHelp")
        '
        'mnuHelpContents
        '
        Me.mnuHelpContents.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrHelps16
        Me.mnuHelpContents.Name = "mnuHelpContents"
        resources.ApplyResources(Me.mnuHelpContents, "mnuHelpContents")
        '
        'mnuHelpIndex
        '
        Me.mnuHelpIndex.Image = Global.Jallavik.Macchine.Core.Resources.Resources.mnuHelpIndexs16
        resources.ApplyResources(Me.mnuHelpIndex, "mnuHelpIndex")
        Me.mnuHelpIndex.Name = "mnuHelpIndex"
        '
        'mnuHelpSearch
        '
        Me.mnuHelpSearch.Image = Global.Jallavik.Macchine.Core.Resources.Resources.mnuHelpSearchs16
        resources.ApplyResources(Me.mnuHelpSearch, "mnuHelpSearch")
        Me.mnuHelpSearch.Name = "mnuHelpSearch"
        '
        'mnuHelpPDF
        '
        Me.mnuHelpPDF.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrPDF
        Me.mnuHelpPDF.Name = "mnuHelpPDF"
        resources.ApplyResources(Me.mnuHelpPDF, "mnuHelpPDF")
        '
        'mnuHelpSep02
        '
        Me.mnuHelpSep02.Name = "mnuHelpSep02"
        resources.ApplyResources(Me.mnuHelpSep02, "mnuHelpSep02")
        '
        'mnuCheckUpdate
        '
        Me.mnuCheckUpdate.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrCheckUpdates16
        Me.mnuCheckUpdate.Name = "mnuCheckUpdate"
        resources.ApplyResources(Me.mnuCheckUpdate, "mnuCheckUpdate")
        '
        'mnuFolderUpdate
        '
        Me.mnuFolderUpdate.Image = Global.Jallavik.Macchine.Core.Resources.Resources.mnuFolderUpdates16
        Me.mnuFolderUpdate.Name = "mnuFolderUpdate"
        resources.ApplyResources(Me.mnuFolderUpdate, "mnuFolderUpdate")
        '
        'mnuDelUpdate
        '
        Me.mnuDelUpdate.Name = "mnuDelUpdate"
        resources.ApplyResources(Me.mnuDelUpdate, "mnuDelUpdate")
        '
        'mnuDisableUpdate
        '
        Me.mnuDisableUpdate.Name = "mnuDisableUpdate"
        resources.ApplyResources(Me.mnuDisableUpdate, "mnuDisableUpdate")
        '
        'mnuHelpSep00
        '
        Me.mnuHelpSep00.Name = "mnuHelpSep00"
        resources.ApplyResources(Me.mnuHelpSep00, "mnuHelpSep00")
        '
        'mnuHelpTopic01
        '
        Me.mnuHelpTopic01.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrHelpTopics16
        Me.mnuHelpTopic01.Name = "mnuHelpTopic01"
        resources.ApplyResources(Me.mnuHelpTopic01, "mnuHelpTopic01")
        Me.mnuHelpTopic01.Tag = "cem4_Funzionalita_del_software.htm"
        '
        'mnuHelpTopic02
        '
        Me.mnuHelpTopic02.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrHelpTopics16
        Me.mnuHelpTopic02.Name = "mnuHelpTopic02"
        resources.ApplyResources(Me.mnuHelpTopic02, "mnuHelpTopic02")
        Me.mnuHelpTopic02.Tag = "cem4_Introduzione_Novita.htm"
        '
        'mnuHelpTopic06
        '
        Me.mnuHelpTopic06.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrHelpTopics16
        Me.mnuHelpTopic06.Name = "mnuHelpTopic06"
        resources.ApplyResources(Me.mnuHelpTopic06, "mnuHelpTopic06")
        Me.mnuHelpTopic06.Tag = "cem4_Installazione_Autoupdate.htm"
        '
        'mnuHelpTopic03
        '
        Me.mnuHelpTopic03.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrHelpTopics16
        Me.mnuHelpTopic03.Name = "mnuHelpTopic03"
        resources.ApplyResources(Me.mnuHelpTopic03, "mnuHelpTopic03")
        Me.mnuHelpTopic03.Tag = "cem4_Rapida.htm"
        '
        'mnuHelpTopic04
        '
        Me.mnuHelpTopic04.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrHelpTopics16
        Me.mnuHelpTopic04.Name = "mnuHelpTopic04"
        resources.ApplyResources(Me.mnuHelpTopic04, "mnuHelpTopic04")
        Me.mnuHelpTopic04.Tag = "cem4_Rapida_GUI.htm"
        '
        'mnuHelpTopic05
        '
        Me.mnuHelpTopic05.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrHelpTopics16
        Me.mnuHelpTopic05.Name = "mnuHelpTopic05"
        resources.ApplyResources(Me.mnuHelpTopic05, "mnuHelpTopic05")
        Me.mnuHelpTopic05.Tag = "cem4_Rapida_Wizard.htm"
        '
        'mnuHelpTopic07
        '
        Me.mnuHelpTopic07.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrHelpTopics16
        Me.mnuHelpTopic07.Name = "mnuHelpTopic07"
        resources.ApplyResources(Me.mnuHelpTopic07, "mnuHelpTopic07")
        Me.mnuHelpTopic07.Tag = "cem4_Rapida_Utenti.htm"
        '
        'mnuHelpSep01
        '
        Me.mnuHelpSep01.Name = "mnuHelpSep01"
        resources.ApplyResources(Me.mnuHelpSep01, "mnuHelpSep01")
        '
        'mnuHelpSegnalazioni
        '
        Me.mnuHelpSegnalazioni.Image = Global.Jallavik.Macchine.Core.Resources.Resources.mnuHelpSuggerimenti
        Me.mnuHelpSegnalazioni.Name = "mnuHelpSegnalazioni"
        resources.ApplyResources(Me.mnuHelpSegnalazioni, "mnuHelpSegnalazioni")
        '
        'mnuHelpAbout
        '
        Me.mnuHelpAbout.Image = Global.Jallavik.Macchine.Core.Resources.Resources.CEM4v4s16
        Me.mnuHelpAbout.Name = "mnuHelpAbout"
        resources.ApplyResources(Me.mnuHelpAbout, "mnuHelpAbout")
        '
        'txtSearch
        '
        Me.txtSearch.AcceptsReturn = True
        Me.txtSearch.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.txtSearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSearch.Margin = New System.Windows.Forms.Padding(2, 0, 10, 0)
        resources.ApplyResources(Me.txtSearch, "txtSearch")
        Me.txtSearch.Name = "txtSearch"
        '
        'barMain
        '
        Me.hlpProv.SetHelpKeyword(Me.barMain, resources.GetString("barMain.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.barMain, CType(resources.GetObject("barMain.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.barMain.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.barMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buNew, Me.buManage, Me.buHome, Me.barMainSep00, Me.buSaveAll, Me.barMainSep01, Me.buUndo, Me.buRedo, Me.barMainSep02, Me.buCut, Me.buCopy, Me.buPaste, Me.barMainSep03, Me.buDelete, Me.buProperties, Me.buBuy})
        resources.ApplyResources(Me.barMain, "barMain")
        Me.barMain.Name = "barMain"
        Me.hlpProv.SetShowHelp(Me.barMain, CType(resources.GetObject("barMain.ShowHelp"), Boolean))
        '
        'buNew
        '
        Me.buNew.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNewMacchina, Me.mnuNewProgetto, Me.mnuNewAzienda, Me.mnuNewSep01, Me.mnuNewNorma, Me.mnuNewCheckList})
        Me.buNew.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrNewWizards24
        resources.ApplyResources(Me.buNew, "buNew")
        Me.buNew.Name = "buNew"
        '
        'mnuNewMacchina
        '
        Me.mnuNewMacchina.Name = "mnuNewMacchina"
        resources.ApplyResources(Me.mnuNewMacchina, "mnuNewMacchina")
        '
        'mnuNewProgetto
        '
        Me.mnuNewProgetto.Name = "mnuNewProgetto"
        resources.ApplyResources(Me.mnuNewProgetto, "mnuNewProgetto")
        '
        'mnuNewAzienda
        '
        Me.mnuNewAzienda.Name = "mnuNewAzienda"
        resources.ApplyResources(Me.mnuNewAzienda, "mnuNewAzienda")
        '
        'mnuNewSep01
        '
        Me.mnuNewSep01.Name = "mnuNewSep01"
        resources.ApplyResources(Me.mnuNewSep01, "mnuNewSep01")
        '
        'mnuNewNorma
        '
        Me.mnuNewNorma.Name = "mnuNewNorma"
        resources.ApplyResources(Me.mnuNewNorma, "mnuNewNorma")
        '
        'mnuNewCheckList
        '
        Me.mnuNewCheckList.Name = "mnuNewCheckList"
        resources.ApplyResources(Me.mnuNewCheckList, "mnuNewCheckList")
        '
        'buManage
        '
        Me.buManage.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrManages24
        resources.ApplyResources(Me.buManage, "buManage")
        Me.buManage.Name = "buManage"
        '
        'buHome
        '
        Me.buHome.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrHomes24
        resources.ApplyResources(Me.buHome, "buHome")
        Me.buHome.Name = "buHome"
        '
        'barMainSep00
        '
        Me.barMainSep00.Name = "barMainSep00"
        resources.ApplyResources(Me.barMainSep00, "barMainSep00")
        '
        'buSaveAll
        '
        resources.ApplyResources(Me.buSaveAll, "buSaveAll")
        Me.buSaveAll.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrSaveAlls24
        Me.buSaveAll.Name = "buSaveAll"
        '
        'barMainSep01
        '
        Me.barMainSep01.Name = "barMainSep01"
        resources.ApplyResources(Me.barMainSep01, "barMainSep01")
        '
        'buUndo
        '
        Me.buUndo.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrUndos24
        resources.ApplyResources(Me.buUndo, "buUndo")
        Me.buUndo.Name = "buUndo"
        Me.buUndo.Tag = "0"
        '
        'buRedo
        '
        Me.buRedo.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrRedos24
        resources.ApplyResources(Me.buRedo, "buRedo")
        Me.buRedo.Name = "buRedo"
        Me.buRedo.Tag = "1"
        '
        'barMainSep02
        '
        Me.barMainSep02.Name = "barMainSep02"
        resources.ApplyResources(Me.barMainSep02, "barMainSep02")
        Me.barMainSep02.Tag = "2"
        '
        'buCut
        '
        Me.buCut.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrCuts24
        resources.ApplyResources(Me.buCut, "buCut")
        Me.buCut.Name = "buCut"
        Me.buCut.Tag = "3"
        '
        'buCopy
        '
        Me.buCopy.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrCopys24
        resources.ApplyResources(Me.buCopy, "buCopy")
        Me.buCopy.Name = "buCopy"
        Me.buCopy.Tag = "4"
        '
        'buPaste
        '
        Me.buPaste.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrPastes24
        resources.ApplyResources(Me.buPaste, "buPaste")
        Me.buPaste.Name = "buPaste"
        Me.buPaste.Tag = "5"
        '
        'barMainSep03
        '
        Me.barMainSep03.Name = "barMainSep03"
        resources.ApplyResources(Me.barMainSep03, "barMainSep03")
        Me.barMainSep03.Tag = "6"
        '
        'buDelete
        '
        Me.buDelete.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrDels24
        resources.ApplyResources(Me.buDelete, "buDelete")
        Me.buDelete.Name = "buDelete"
        Me.buDelete.Tag = "7"
        '
        'buProperties
        '
        Me.buProperties.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrPro01s24
        resources.ApplyResources(Me.buProperties, "buProperties")
        Me.buProperties.Name = "buProperties"
        Me.buProperties.Tag = "10"
        '
        'buBuy
        '
        Me.buBuy.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        resources.ApplyResources(Me.buBuy, "buBuy")
        Me.buBuy.MergeIndex = 90
        Me.buBuy.Name = "buBuy"
        '
        'barStatus
        '
        Me.hlpProv.SetHelpKeyword(Me.barStatus, resources.GetString("barStatus.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.barStatus, CType(resources.GetObject("barStatus.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.barStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.panInfo, Me.panProText, Me.panProBar, Me.panDirettiva, Me.panUtente, Me.panDatabase, Me.buLocale})
        resources.ApplyResources(Me.barStatus, "barStatus")
        Me.barStatus.Name = "barStatus"
        Me.barStatus.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.hlpProv.SetShowHelp(Me.barStatus, CType(resources.GetObject("barStatus.ShowHelp"), Boolean))
        '
        'panInfo
        '
        resources.ApplyResources(Me.panInfo, "panInfo")
        Me.panInfo.Name = "panInfo"
        Me.panInfo.Spring = True
        Me.panInfo.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
        '
        'panProText
        '
        Me.panProText.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.panProText.Image = Global.Jallavik.Macchine.Core.Resources.Resources.UpdZZZs16
        resources.ApplyResources(Me.panProText, "panProText")
        Me.panProText.Margin = New System.Windows.Forms.Padding(2, 3, 0, 2)
        Me.panProText.Name = "panProText"
        '
        'panProBar
        '
        Me.panProBar.Name = "panProBar"
        resources.ApplyResources(Me.panProBar, "panProBar")
        Me.panProBar.Step = 1
        Me.panProBar.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        '
        'panDirettiva
        '
        Me.panDirettiva.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.panDirettiva.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrNormas16
        Me.panDirettiva.Name = "panDirettiva"
        resources.ApplyResources(Me.panDirettiva, "panDirettiva")
        '
        'panUtente
        '
        Me.panUtente.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuUserRelogin, Me.mnuUserProperties})
        Me.panUtente.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrUtentes16
        Me.panUtente.Name = "panUtente"
        resources.ApplyResources(Me.panUtente, "panUtente")
        '
        'mnuUserRelogin
        '
        Me.mnuUserRelogin.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrManUtentis16
        Me.mnuUserRelogin.Name = "mnuUserRelogin"
        resources.ApplyResources(Me.mnuUserRelogin, "mnuUserRelogin")
        '
        'mnuUserProperties
        '
        Me.mnuUserProperties.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrPros16
        Me.mnuUserProperties.Name = "mnuUserProperties"
        resources.ApplyResources(Me.mnuUserProperties, "mnuUserProperties")
        '
        'panDatabase
        '
        Me.panDatabase.BorderSides = CType((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.panDatabase.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrConnects16
        Me.panDatabase.Name = "panDatabase"
        resources.ApplyResources(Me.panDatabase, "panDatabase")
        '
        'buLocale
        '
        Me.buLocale.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buLocale.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLocaleITA, Me.mnuLocaleENG})
        Me.buLocale.Image = Global.Jallavik.Macchine.Core.Resources.Resources.mnuLocaleITs16
        resources.ApplyResources(Me.buLocale, "buLocale")
        Me.buLocale.Name = "buLocale"
        '
        'mnuLocaleITA
        '
        Me.mnuLocaleITA.Image = Global.Jallavik.Macchine.Core.Resources.Resources.mnuLocaleITs16
        Me.mnuLocaleITA.Name = "mnuLocaleITA"
        resources.ApplyResources(Me.mnuLocaleITA, "mnuLocaleITA")
        '
        'mnuLocaleENG
        '
        Me.mnuLocaleENG.Image = Global.Jallavik.Macchine.Core.Resources.Resources.mnuLocaleENs16
        Me.mnuLocaleENG.Name = "mnuLocaleENG"
        resources.ApplyResources(Me.mnuLocaleENG, "mnuLocaleENG")
        '
        'ToolStripStatusLabel
        '
        Me.ToolStripStatusLabel.Name = "ToolStripStatusLabel"
        resources.ApplyResources(Me.ToolStripStatusLabel, "ToolStripStatusLabel")
        '
        'comOpenDB
        '
        Me.comOpenDB.DereferenceLinks = False
        resources.ApplyResources(Me.comOpenDB, "comOpenDB")
        '
        'comSaveDB
        '
        Me.comSaveDB.DefaultExt = "BAK"
        Me.comSaveDB.DereferenceLinks = False
        resources.ApplyResources(Me.comSaveDB, "comSaveDB")
        '
        'timUpd
        '
        Me.timUpd.Interval = 500
        '
        'mdiMain
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.barMain)
        Me.Controls.Add(Me.barMenu)
        Me.Controls.Add(Me.barStatus)
        Me.hlpProv.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.barMenu
        Me.Name = "mdiMain"
        Me.hlpProv.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.barMenu.ResumeLayout(False)
        Me.barMenu.PerformLayout()
        Me.barMain.ResumeLayout(False)
        Me.barMain.PerformLayout()
        Me.barStatus.ResumeLayout(False)
        Me.barStatus.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
