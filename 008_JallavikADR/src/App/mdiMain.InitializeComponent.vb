Namespace App

    Partial Public Class mdiMain
        Inherits System.Windows.Forms.Form
        Implements Jallavik.Framework.Core.Log.IGlobalLoggerExtendedListener

#Region " Windows Form Designer generated code "

        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.  
        'Do not modify it using the code editor.
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container()
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mdiMain))
            Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
            Me.barMenu = New System.Windows.Forms.MenuStrip()
            Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuFileNew = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuFileNewMateria = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuFileNewRifiuto = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuFileNewCalcolo = New System.Windows.Forms.ToolStripMenuItem()
            Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
            Me.mnuFileNewONU = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuFileNewClass = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuFileReportONU = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuFileOpen = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuFileOpenArchivio = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuSep01 = New System.Windows.Forms.ToolStripSeparator()
            Me.mnuFileOpenMateria = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuFileOpenRifiuto = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuFileOpenCalcolo = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuSep02 = New System.Windows.Forms.ToolStripSeparator()
            Me.mnuFileOpenClass = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuFileOpenTrash = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuSep03 = New System.Windows.Forms.ToolStripSeparator()
            Me.mnuFileOpenDoc = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuSep04 = New System.Windows.Forms.ToolStripSeparator()
            Me.mnuFileAziende = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuFileAziendeRubrica = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuFileAziendeLogin = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuSep05 = New System.Windows.Forms.ToolStripSeparator()
            Me.mnuFileSaveAll = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuSep06 = New System.Windows.Forms.ToolStripSeparator()
            Me.mnuFilePrinterSetup = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuSep07 = New System.Windows.Forms.ToolStripSeparator()
            Me.mnuFileBackup = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuFileRestore = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuSep08 = New System.Windows.Forms.ToolStripSeparator()
            Me.mnuFileExit = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuEdit = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuEditUndo = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuEditRedo = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuSep09 = New System.Windows.Forms.ToolStripSeparator()
            Me.mnuEditCut = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuEditCopy = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuEditPaste = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuSep10 = New System.Windows.Forms.ToolStripSeparator()
            Me.mnuEditSelect = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuView = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuViewBarMain = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuViewBarStatus = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuSep11 = New System.Windows.Forms.ToolStripSeparator()
            Me.mnuViewGo = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuViewGoBack = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuViewGoForward = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuSep12 = New System.Windows.Forms.ToolStripSeparator()
            Me.mnuViewHome = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuViewEtichette = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuViewRSS = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuViewRSS01 = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuViewRSS02 = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuViewRSS03 = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuSep13 = New System.Windows.Forms.ToolStripSeparator()
            Me.mnuViewTheme = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuViewThemeDefault = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuSep24 = New System.Windows.Forms.ToolStripSeparator()
            Me.mnuViewThemeEditor = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuViewLocale = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuViewLocaleIT = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuViewLocaleEN = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuViewPref = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuViewProxy = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuViewDebug = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuViewDebugManONU = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuSep26 = New System.Windows.Forms.ToolStripSeparator()
            Me.mnuViewDebugLocalDataset = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuViewDebugXML = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuSep27 = New System.Windows.Forms.ToolStripSeparator()
            Me.mnuViewDebugOther = New System.Windows.Forms.ToolStripMenuItem()
            Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
            Me.mnuViewReports = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuViewEvents = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuWin = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuWinClose = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuWinCloseAll = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuSep14 = New System.Windows.Forms.ToolStripSeparator()
            Me.mnuWinVer = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuWinOri = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuWinCascade = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuWinIcons = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuSep15 = New System.Windows.Forms.ToolStripSeparator()
            Me.mnuWinToolCalcolo = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuHelpContents = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuHelpIndex = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuHelpSearch = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuHelpPDF = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuSep16 = New System.Windows.Forms.ToolStripSeparator()
            Me.mnuCheckUpdate = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuFolderUpdate = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuDelUpdate = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuDisableUpdate = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuSep23 = New System.Windows.Forms.ToolStripSeparator()
            Me.mnuHelpNor = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuHelpNor010 = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuHelpNor020 = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuHelpNor030 = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuHelpNor040 = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuHelpNor050 = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuSep17 = New System.Windows.Forms.ToolStripSeparator()
            Me.mnuHelpNorClassi = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuHelpNorKemler = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuHelpNorCP = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuSep22 = New System.Windows.Forms.ToolStripSeparator()
            Me.mnuHelpClassificazione = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuHelpDisposizioni = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuHelpQtaLimitate = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuHelpGalleria = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuSep28 = New System.Windows.Forms.ToolStripSeparator()
            Me.mnuHelpOnline1 = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuHelpOnline2 = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuHelpOnline = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuSep18 = New System.Windows.Forms.ToolStripSeparator()
            Me.mnuHelpSegnalazioni = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuHelpAbout = New System.Windows.Forms.ToolStripMenuItem()
            Me.txtSearch = New System.Windows.Forms.ToolStripTextBox()
            Me.mnuSearchOptions = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuSearchAll = New System.Windows.Forms.ToolStripMenuItem()
            Me.sepSearch = New System.Windows.Forms.ToolStripSeparator()
            Me.panMain = New System.Windows.Forms.ToolStripPanel()
            Me.barMain = New System.Windows.Forms.ToolStrip()
            Me.tbrHome = New System.Windows.Forms.ToolStripButton()
            Me.tbrSep02 = New System.Windows.Forms.ToolStripSeparator()
            Me.tbrRubrica = New System.Windows.Forms.ToolStripButton()
            Me.tbrReportONU = New System.Windows.Forms.ToolStripButton()
            Me.tbrSep00 = New System.Windows.Forms.ToolStripSeparator()
            Me.tbrNewMateria = New System.Windows.Forms.ToolStripButton()
            Me.tbrNewRifiuto = New System.Windows.Forms.ToolStripButton()
            Me.tbrNewCalcolo = New System.Windows.Forms.ToolStripButton()
            Me.tbrSep01 = New System.Windows.Forms.ToolStripSeparator()
            Me.tbrEtichette = New System.Windows.Forms.ToolStripButton()
            Me.tbrArchivio = New System.Windows.Forms.ToolStripSplitButton()
            Me.mnuArchivioMostra = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuSep19 = New System.Windows.Forms.ToolStripSeparator()
            Me.mnuArchivioMateria = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuArchivioRifiuto = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuArchivioCalcolo = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuSep20 = New System.Windows.Forms.ToolStripSeparator()
            Me.mnuArchivioClass = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuArchivioTrash = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuSep21 = New System.Windows.Forms.ToolStripSeparator()
            Me.mnuArchivioDoc = New System.Windows.Forms.ToolStripMenuItem()
            Me.tbrNews = New System.Windows.Forms.ToolStripDropDownButton()
            Me.mnuNews01 = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuNews02 = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuNews03 = New System.Windows.Forms.ToolStripMenuItem()
            Me.tbrSep03 = New System.Windows.Forms.ToolStripSeparator()
            Me.tbrSaveAll = New System.Windows.Forms.ToolStripButton()
            Me.buBuy = New System.Windows.Forms.ToolStripButton()
            Me.panArchivio = New System.Windows.Forms.Panel()
            Me.Navibar = New Jallavik.ADR.Core.UI.ucCassNavibar()
            Me.spiMain = New System.Windows.Forms.Splitter()
            Me.barStatus = New System.Windows.Forms.StatusStrip()
            Me.labInfo = New System.Windows.Forms.ToolStripStatusLabel()
            Me.panProText = New System.Windows.Forms.ToolStripStatusLabel()
            Me.panProBar = New System.Windows.Forms.ToolStripProgressBar()
            Me.labDemo = New System.Windows.Forms.ToolStripStatusLabel()
            Me.labADR = New System.Windows.Forms.ToolStripStatusLabel()
            Me.labAzienda = New System.Windows.Forms.ToolStripStatusLabel()
            Me.panDatabase = New System.Windows.Forms.ToolStripStatusLabel()
            Me.labTime = New System.Windows.Forms.ToolStripStatusLabel()
            Me.buLocale = New System.Windows.Forms.ToolStripDropDownButton()
            Me.mnuLocaleITA = New System.Windows.Forms.ToolStripMenuItem()
            Me.mnuLocaleENG = New System.Windows.Forms.ToolStripMenuItem()
            Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
            Me.il32 = New System.Windows.Forms.ImageList(Me.components)
            Me.timTime = New System.Windows.Forms.Timer(Me.components)
            Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
            Me.comOpenDB = New System.Windows.Forms.OpenFileDialog()
            Me.comSaveDB = New System.Windows.Forms.SaveFileDialog()
            Me.timUpd = New System.Windows.Forms.Timer(Me.components)
            Me.hlpProv = New System.Windows.Forms.HelpProvider()
            Me.controller = New Jallavik.Framework.UI.MdiClientController()
            Me.barMenu.SuspendLayout()
            Me.panMain.SuspendLayout()
            Me.barMain.SuspendLayout()
            Me.panArchivio.SuspendLayout()
            Me.barStatus.SuspendLayout()
            Me.SuspendLayout()
            '
            'barMenu
            '
            Me.barMenu.GripMargin = New System.Windows.Forms.Padding(2)
            Me.barMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuEdit, Me.mnuView, Me.mnuTools, Me.mnuWin, Me.mnuHelp, Me.txtSearch, Me.mnuSearchOptions})
            Me.barMenu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
            resources.ApplyResources(Me.barMenu, "barMenu")
            Me.barMenu.MdiWindowListItem = Me.mnuWin
            Me.barMenu.Name = "barMenu"
            Me.hlpProv.SetShowHelp(Me.barMenu, CType(resources.GetObject("barMenu.ShowHelp"), Boolean))
            Me.barMenu.ShowItemToolTips = True
            '
            'mnuFile
            '
            Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileNew, Me.mnuFileReportONU, Me.mnuFileOpen, Me.mnuSep04, Me.mnuFileAziende, Me.mnuSep05, Me.mnuFileSaveAll, Me.mnuSep06, Me.mnuFilePrinterSetup, Me.mnuSep07, Me.mnuFileBackup, Me.mnuFileRestore, Me.mnuSep08, Me.mnuFileExit})
            resources.ApplyResources(Me.mnuFile, "mnuFile")
            Me.mnuFile.Name = "mnuFile"
            '
            'mnuFileNew
            '
            Me.mnuFileNew.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileNewMateria, Me.mnuFileNewRifiuto, Me.mnuFileNewCalcolo, Me.ToolStripSeparator21, Me.mnuFileNewONU, Me.mnuFileNewClass})
            Me.mnuFileNew.Image = Global.Jallavik.ADR.My.Resources.Resources.tbrNewDocXXXs16
            resources.ApplyResources(Me.mnuFileNew, "mnuFileNew")
            Me.mnuFileNew.MergeIndex = 1
            Me.mnuFileNew.Name = "mnuFileNew"
            '
            'mnuFileNewMateria
            '
            Me.mnuFileNewMateria.Image = Global.Jallavik.ADR.My.Resources.Resources.tbrNewDocONUs16
            resources.ApplyResources(Me.mnuFileNewMateria, "mnuFileNewMateria")
            Me.mnuFileNewMateria.Name = "mnuFileNewMateria"
            '
            'mnuFileNewRifiuto
            '
            Me.mnuFileNewRifiuto.Image = Global.Jallavik.ADR.My.Resources.Resources.tbrNewDocCERs16
            resources.ApplyResources(Me.mnuFileNewRifiuto, "mnuFileNewRifiuto")
            Me.mnuFileNewRifiuto.Name = "mnuFileNewRifiuto"
            '
            'mnuFileNewCalcolo
            '
            Me.mnuFileNewCalcolo.Image = Global.Jallavik.ADR.My.Resources.Resources.tbrNewDocESEs16
            resources.ApplyResources(Me.mnuFileNewCalcolo, "mnuFileNewCalcolo")
            Me.mnuFileNewCalcolo.Name = "mnuFileNewCalcolo"
            '
            'ToolStripSeparator21
            '
            Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
            resources.ApplyResources(Me.ToolStripSeparator21, "ToolStripSeparator21")
            '
            'mnuFileNewONU
            '
            Me.mnuFileNewONU.Image = Global.Jallavik.ADR.My.Resources.Resources.Materias16
            resources.ApplyResources(Me.mnuFileNewONU, "mnuFileNewONU")
            Me.mnuFileNewONU.Name = "mnuFileNewONU"
            '
            'mnuFileNewClass
            '
            Me.mnuFileNewClass.Image = Global.Jallavik.ADR.My.Resources.Resources.tbrNewDocCLAs16
            resources.ApplyResources(Me.mnuFileNewClass, "mnuFileNewClass")
            Me.mnuFileNewClass.Name = "mnuFileNewClass"
            '
            'mnuFileReportONU
            '
            Me.mnuFileReportONU.Image = Global.Jallavik.ADR.My.Resources.Resources.rptONUs16
            Me.mnuFileReportONU.Name = "mnuFileReportONU"
            resources.ApplyResources(Me.mnuFileReportONU, "mnuFileReportONU")
            '
            'mnuFileOpen
            '
            Me.mnuFileOpen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileOpenArchivio, Me.mnuSep01, Me.mnuFileOpenMateria, Me.mnuFileOpenRifiuto, Me.mnuFileOpenCalcolo, Me.mnuSep02, Me.mnuFileOpenClass, Me.mnuFileOpenTrash, Me.mnuSep03, Me.mnuFileOpenDoc})
            Me.mnuFileOpen.Image = Global.Jallavik.ADR.My.Resources.Resources.arcAlls16
            resources.ApplyResources(Me.mnuFileOpen, "mnuFileOpen")
            Me.mnuFileOpen.MergeIndex = 2
            Me.mnuFileOpen.Name = "mnuFileOpen"
            '
            'mnuFileOpenArchivio
            '
            Me.mnuFileOpenArchivio.Checked = True
            Me.mnuFileOpenArchivio.CheckOnClick = True
            Me.mnuFileOpenArchivio.CheckState = System.Windows.Forms.CheckState.Checked
            Me.mnuFileOpenArchivio.Name = "mnuFileOpenArchivio"
            resources.ApplyResources(Me.mnuFileOpenArchivio, "mnuFileOpenArchivio")
            '
            'mnuSep01
            '
            Me.mnuSep01.Name = "mnuSep01"
            resources.ApplyResources(Me.mnuSep01, "mnuSep01")
            '
            'mnuFileOpenMateria
            '
            Me.mnuFileOpenMateria.Image = Global.Jallavik.ADR.My.Resources.Resources.arcONUs16
            resources.ApplyResources(Me.mnuFileOpenMateria, "mnuFileOpenMateria")
            Me.mnuFileOpenMateria.Name = "mnuFileOpenMateria"
            '
            'mnuFileOpenRifiuto
            '
            Me.mnuFileOpenRifiuto.Image = Global.Jallavik.ADR.My.Resources.Resources.arcCERs16
            resources.ApplyResources(Me.mnuFileOpenRifiuto, "mnuFileOpenRifiuto")
            Me.mnuFileOpenRifiuto.Name = "mnuFileOpenRifiuto"
            '
            'mnuFileOpenCalcolo
            '
            Me.mnuFileOpenCalcolo.Image = Global.Jallavik.ADR.My.Resources.Resources.arcESEs16
            resources.ApplyResources(Me.mnuFileOpenCalcolo, "mnuFileOpenCalcolo")
            Me.mnuFileOpenCalcolo.Name = "mnuFileOpenCalcolo"
            '
            'mnuSep02
            '
            Me.mnuSep02.Name = "mnuSep02"
            resources.ApplyResources(Me.mnuSep02, "mnuSep02")
            '
            'mnuFileOpenClass
            '
            Me.mnuFileOpenClass.Image = Global.Jallavik.ADR.My.Resources.Resources.arcCLAs16
            resources.ApplyResources(Me.mnuFileOpenClass, "mnuFileOpenClass")
            Me.mnuFileOpenClass.Name = "mnuFileOpenClass"
            '
            'mnuFileOpenTrash
            '
            Me.mnuFileOpenTrash.Image = Global.Jallavik.ADR.My.Resources.Resources.arcTRAs16
            resources.ApplyResources(Me.mnuFileOpenTrash, "mnuFileOpenTrash")
            Me.mnuFileOpenTrash.Name = "mnuFileOpenTrash"
            '
            'mnuSep03
            '
            Me.mnuSep03.Name = "mnuSep03"
            resources.ApplyResources(Me.mnuSep03, "mnuSep03")
            '
            'mnuFileOpenDoc
            '
            Me.mnuFileOpenDoc.Image = Global.Jallavik.ADR.My.Resources.Resources.arcAlls16
            resources.ApplyResources(Me.mnuFileOpenDoc, "mnuFileOpenDoc")
            Me.mnuFileOpenDoc.Name = "mnuFileOpenDoc"
            '
            'mnuSep04
            '
            Me.mnuSep04.MergeIndex = 3
            Me.mnuSep04.Name = "mnuSep04"
            resources.ApplyResources(Me.mnuSep04, "mnuSep04")
            '
            'mnuFileAziende
            '
            Me.mnuFileAziende.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileAziendeRubrica, Me.mnuFileAziendeLogin})
            Me.mnuFileAziende.MergeIndex = 4
            Me.mnuFileAziende.Name = "mnuFileAziende"
            resources.ApplyResources(Me.mnuFileAziende, "mnuFileAziende")
            '
            'mnuFileAziendeRubrica
            '
            Me.mnuFileAziendeRubrica.Image = Global.Jallavik.ADR.My.Resources.Resources.tbrRubricas16
            resources.ApplyResources(Me.mnuFileAziendeRubrica, "mnuFileAziendeRubrica")
            Me.mnuFileAziendeRubrica.Name = "mnuFileAziendeRubrica"
            '
            'mnuFileAziendeLogin
            '
            Me.mnuFileAziendeLogin.Image = Global.Jallavik.ADR.My.Resources.Resources.frmLogins16
            resources.ApplyResources(Me.mnuFileAziendeLogin, "mnuFileAziendeLogin")
            Me.mnuFileAziendeLogin.Name = "mnuFileAziendeLogin"
            '
            'mnuSep05
            '
            Me.mnuSep05.MergeIndex = 5
            Me.mnuSep05.Name = "mnuSep05"
            resources.ApplyResources(Me.mnuSep05, "mnuSep05")
            '
            'mnuFileSaveAll
            '
            Me.mnuFileSaveAll.Image = Global.Jallavik.ADR.My.Resources.Resources.tbrSaveAlls16
            resources.ApplyResources(Me.mnuFileSaveAll, "mnuFileSaveAll")
            Me.mnuFileSaveAll.MergeIndex = 10
            Me.mnuFileSaveAll.Name = "mnuFileSaveAll"
            '
            'mnuSep06
            '
            Me.mnuSep06.MergeIndex = 11
            Me.mnuSep06.Name = "mnuSep06"
            resources.ApplyResources(Me.mnuSep06, "mnuSep06")
            '
            'mnuFilePrinterSetup
            '
            Me.mnuFilePrinterSetup.Image = Global.Jallavik.ADR.My.Resources.Resources.mnuFilePrintSetups16
            Me.mnuFilePrinterSetup.MergeIndex = 94
            Me.mnuFilePrinterSetup.Name = "mnuFilePrinterSetup"
            resources.ApplyResources(Me.mnuFilePrinterSetup, "mnuFilePrinterSetup")
            '
            'mnuSep07
            '
            Me.mnuSep07.MergeIndex = 95
            Me.mnuSep07.Name = "mnuSep07"
            resources.ApplyResources(Me.mnuSep07, "mnuSep07")
            '
            'mnuFileBackup
            '
            Me.mnuFileBackup.Image = Global.Jallavik.ADR.My.Resources.Resources.mnuFileBackupDBs16
            Me.mnuFileBackup.MergeIndex = 96
            Me.mnuFileBackup.Name = "mnuFileBackup"
            resources.ApplyResources(Me.mnuFileBackup, "mnuFileBackup")
            '
            'mnuFileRestore
            '
            Me.mnuFileRestore.Image = Global.Jallavik.ADR.My.Resources.Resources.mnuFileRestoreDBs16
            Me.mnuFileRestore.MergeIndex = 97
            Me.mnuFileRestore.Name = "mnuFileRestore"
            resources.ApplyResources(Me.mnuFileRestore, "mnuFileRestore")
            '
            'mnuSep08
            '
            Me.mnuSep08.MergeIndex = 98
            Me.mnuSep08.Name = "mnuSep08"
            resources.ApplyResources(Me.mnuSep08, "mnuSep08")
            '
            'mnuFileExit
            '
            Me.mnuFileExit.MergeIndex = 99
            Me.mnuFileExit.Name = "mnuFileExit"
            resources.ApplyResources(Me.mnuFileExit, "mnuFileExit")
            '
            'mnuEdit
            '
            Me.mnuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditUndo, Me.mnuEditRedo, Me.mnuSep09, Me.mnuEditCut, Me.mnuEditCopy, Me.mnuEditPaste, Me.mnuSep10, Me.mnuEditSelect})
            Me.mnuEdit.Name = "mnuEdit"
            resources.ApplyResources(Me.mnuEdit, "mnuEdit")
            '
            'mnuEditUndo
            '
            Me.mnuEditUndo.Image = Global.Jallavik.ADR.My.Resources.Resources.tbrUndos16
            resources.ApplyResources(Me.mnuEditUndo, "mnuEditUndo")
            Me.mnuEditUndo.Name = "mnuEditUndo"
            Me.mnuEditUndo.Tag = "0"
            '
            'mnuEditRedo
            '
            Me.mnuEditRedo.Image = Global.Jallavik.ADR.My.Resources.Resources.tbrRedos16
            resources.ApplyResources(Me.mnuEditRedo, "mnuEditRedo")
            Me.mnuEditRedo.Name = "mnuEditRedo"
            Me.mnuEditRedo.Tag = "1"
            '
            'mnuSep09
            '
            Me.mnuSep09.Name = "mnuSep09"
            resources.ApplyResources(Me.mnuSep09, "mnuSep09")
            Me.mnuSep09.Tag = "2"
            '
            'mnuEditCut
            '
            Me.mnuEditCut.Image = Global.Jallavik.ADR.My.Resources.Resources.tbrCuts16
            resources.ApplyResources(Me.mnuEditCut, "mnuEditCut")
            Me.mnuEditCut.Name = "mnuEditCut"
            Me.mnuEditCut.Tag = "3"
            '
            'mnuEditCopy
            '
            Me.mnuEditCopy.Image = Global.Jallavik.ADR.My.Resources.Resources.tbrCopys16
            resources.ApplyResources(Me.mnuEditCopy, "mnuEditCopy")
            Me.mnuEditCopy.Name = "mnuEditCopy"
            Me.mnuEditCopy.Tag = "4"
            '
            'mnuEditPaste
            '
            Me.mnuEditPaste.Image = Global.Jallavik.ADR.My.Resources.Resources.tbrPastes16
            resources.ApplyResources(Me.mnuEditPaste, "mnuEditPaste")
            Me.mnuEditPaste.Name = "mnuEditPaste"
            Me.mnuEditPaste.Tag = "5"
            '
            'mnuSep10
            '
            Me.mnuSep10.Name = "mnuSep10"
            resources.ApplyResources(Me.mnuSep10, "mnuSep10")
            Me.mnuSep10.Tag = "6"
            '
            'mnuEditSelect
            '
            Me.mnuEditSelect.Name = "mnuEditSelect"
            resources.ApplyResources(Me.mnuEditSelect, "mnuEditSelect")
            Me.mnuEditSelect.Tag = "8"
            '
            'mnuView
            '
            Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewBarMain, Me.mnuViewBarStatus, Me.mnuSep11, Me.mnuViewGo, Me.mnuSep12, Me.mnuViewHome, Me.mnuViewEtichette, Me.mnuViewRSS, Me.mnuSep13, Me.mnuViewTheme, Me.mnuViewLocale})
            Me.mnuView.Name = "mnuView"
            resources.ApplyResources(Me.mnuView, "mnuView")
            '
            'mnuViewBarMain
            '
            Me.mnuViewBarMain.Checked = True
            Me.mnuViewBarMain.CheckOnClick = True
            Me.mnuViewBarMain.CheckState = System.Windows.Forms.CheckState.Checked
            Me.mnuViewBarMain.Name = "mnuViewBarMain"
            resources.ApplyResources(Me.mnuViewBarMain, "mnuViewBarMain")
            '
            'mnuViewBarStatus
            '
            Me.mnuViewBarStatus.Checked = True
            Me.mnuViewBarStatus.CheckOnClick = True
            Me.mnuViewBarStatus.CheckState = System.Windows.Forms.CheckState.Checked
            Me.mnuViewBarStatus.Name = "mnuViewBarStatus"
            resources.ApplyResources(Me.mnuViewBarStatus, "mnuViewBarStatus")
            '
            'mnuSep11
            '
            Me.mnuSep11.Name = "mnuSep11"
            resources.ApplyResources(Me.mnuSep11, "mnuSep11")
            '
            'mnuViewGo
            '
            Me.mnuViewGo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewGoBack, Me.mnuViewGoForward})
            Me.mnuViewGo.Name = "mnuViewGo"
            resources.ApplyResources(Me.mnuViewGo, "mnuViewGo")
            '
            'mnuViewGoBack
            '
            Me.mnuViewGoBack.Image = Global.Jallavik.ADR.My.Resources.Resources.tbrGoBacks16
            resources.ApplyResources(Me.mnuViewGoBack, "mnuViewGoBack")
            Me.mnuViewGoBack.Name = "mnuViewGoBack"
            '
            'mnuViewGoForward
            '
            Me.mnuViewGoForward.Image = Global.Jallavik.ADR.My.Resources.Resources.tbrGoForwards16
            resources.ApplyResources(Me.mnuViewGoForward, "mnuViewGoForward")
            Me.mnuViewGoForward.Name = "mnuViewGoForward"
            '
            'mnuSep12
            '
            Me.mnuSep12.Name = "mnuSep12"
            resources.ApplyResources(Me.mnuSep12, "mnuSep12")
            '
            'mnuViewHome
            '
            Me.mnuViewHome.Image = Global.Jallavik.ADR.My.Resources.Resources.tbrHomes16
            Me.mnuViewHome.Name = "mnuViewHome"
            resources.ApplyResources(Me.mnuViewHome, "mnuViewHome")
            '
            'mnuViewEtichette
            '
            Me.mnuViewEtichette.Image = Global.Jallavik.ADR.My.Resources.Resources.tbrEtis16
            resources.ApplyResources(Me.mnuViewEtichette, "mnuViewEtichette")
            Me.mnuViewEtichette.Name = "mnuViewEtichette"
            '
            'mnuViewRSS
            '
            Me.mnuViewRSS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewRSS01, Me.mnuViewRSS02, Me.mnuViewRSS03})
            Me.mnuViewRSS.Image = Global.Jallavik.ADR.My.Resources.Resources.tbrRSSs16
            Me.mnuViewRSS.Name = "mnuViewRSS"
            resources.ApplyResources(Me.mnuViewRSS, "mnuViewRSS")
            '
            'mnuViewRSS01
            '
            Me.mnuViewRSS01.Name = "mnuViewRSS01"
            resources.ApplyResources(Me.mnuViewRSS01, "mnuViewRSS01")
            Me.mnuViewRSS01.Tag = "https://www.newsfeed.example/it/merci-pericolose?format=feed&type=rss"
            '
            'mnuViewRSS02
            '
            Me.mnuViewRSS02.Name = "mnuViewRSS02"
            resources.ApplyResources(Me.mnuViewRSS02, "mnuViewRSS02")
            Me.mnuViewRSS02.Tag = "https://www.newsfeed.example/it/merci-pericolose/documenti-merci-pericolose?format=fee" &
    "d&type=rss"
            '
            'mnuViewRSS03
            '
            Me.mnuViewRSS03.Name = "mnuViewRSS03"
            resources.ApplyResources(Me.mnuViewRSS03, "mnuViewRSS03")
            Me.mnuViewRSS03.Tag = "https://www.newsfeed.example/it/merci-pericolose/legislazione-merci-pericolose?format=" &
    "feed&type=rss"
            '
            'mnuSep13
            '
            Me.mnuSep13.Name = "mnuSep13"
            resources.ApplyResources(Me.mnuSep13, "mnuSep13")
            '
            'mnuViewTheme
            '
            Me.mnuViewTheme.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewThemeDefault, Me.mnuSep24, Me.mnuViewThemeEditor})
            Me.mnuViewTheme.Name = "mnuViewTheme"
            resources.ApplyResources(Me.mnuViewTheme, "mnuViewTheme")
            '
            'mnuViewThemeDefault
            '
            Me.mnuViewThemeDefault.Name = "mnuViewThemeDefault"
            resources.ApplyResources(Me.mnuViewThemeDefault, "mnuViewThemeDefault")
            Me.mnuViewThemeDefault.Tag = "Redmond2007"
            '
            'mnuSep24
            '
            Me.mnuSep24.Name = "mnuSep24"
            resources.ApplyResources(Me.mnuSep24, "mnuSep24")
            '
            'mnuViewThemeEditor
            '
            Me.mnuViewThemeEditor.Image = Global.Jallavik.ADR.My.Resources.Resources.palettes16
            Me.mnuViewThemeEditor.Name = "mnuViewThemeEditor"
            resources.ApplyResources(Me.mnuViewThemeEditor, "mnuViewThemeEditor")
            '
            'mnuViewLocale
            '
            Me.mnuViewLocale.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewLocaleIT, Me.mnuViewLocaleEN})
            Me.mnuViewLocale.Name = "mnuViewLocale"
            resources.ApplyResources(Me.mnuViewLocale, "mnuViewLocale")
            '
            'mnuViewLocaleIT
            '
            Me.mnuViewLocaleIT.Image = Global.Jallavik.ADR.My.Resources.Resources.mnuLocaleITs16
            Me.mnuViewLocaleIT.Name = "mnuViewLocaleIT"
            resources.ApplyResources(Me.mnuViewLocaleIT, "mnuViewLocaleIT")
            '
            'mnuViewLocaleEN
            '
            Me.mnuViewLocaleEN.Image = Global.Jallavik.ADR.My.Resources.Resources.mnuLocaleENs16
            Me.mnuViewLocaleEN.Name = "mnuViewLocaleEN"
            resources.ApplyResources(Me.mnuViewLocaleEN, "mnuViewLocaleEN")
            '
            'mnuTools
            '
            Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewPref, Me.mnuViewProxy, Me.mnuViewDebug, Me.ToolStripSeparator1, Me.mnuViewReports, Me.mnuViewEvents})
            Me.mnuTools.Name = "mnuTools"
            resources.ApplyResources(Me.mnuTools, "mnuTools")
            '
            'mnuViewPref
            '
            Me.mnuViewPref.Image = Global.Jallavik.ADR.My.Resources.Resources.mnuToolCnnOptionss16
            Me.mnuViewPref.Name = "mnuViewPref"
            resources.ApplyResources(Me.mnuViewPref, "mnuViewPref")
            '
            'mnuViewProxy
            '
            Me.mnuViewProxy.Image = Global.Jallavik.ADR.My.Resources.Resources.mnuToolsProxySettings16
            Me.mnuViewProxy.Name = "mnuViewProxy"
            resources.ApplyResources(Me.mnuViewProxy, "mnuViewProxy")
            '
            'mnuViewDebug
            '
            Me.mnuViewDebug.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewDebugManONU, Me.mnuSep26, Me.mnuViewDebugLocalDataset, Me.mnuViewDebugXML, Me.mnuSep27, Me.mnuViewDebugOther})
            Me.mnuViewDebug.Image = Global.Jallavik.ADR.My.Resources.Resources.tbrBugs16
            Me.mnuViewDebug.Name = "mnuViewDebug"
            resources.ApplyResources(Me.mnuViewDebug, "mnuViewDebug")
            '
            'mnuViewDebugManONU
            '
            Me.mnuViewDebugManONU.Image = Global.Jallavik.ADR.My.Resources.Resources.Materias16
            Me.mnuViewDebugManONU.Name = "mnuViewDebugManONU"
            resources.ApplyResources(Me.mnuViewDebugManONU, "mnuViewDebugManONU")
            '
            'mnuSep26
            '
            Me.mnuSep26.Name = "mnuSep26"
            resources.ApplyResources(Me.mnuSep26, "mnuSep26")
            '
            'mnuViewDebugLocalDataset
            '
            Me.mnuViewDebugLocalDataset.Image = Global.Jallavik.ADR.My.Resources.Resources.URLs16
            Me.mnuViewDebugLocalDataset.Name = "mnuViewDebugLocalDataset"
            resources.ApplyResources(Me.mnuViewDebugLocalDataset, "mnuViewDebugLocalDataset")
            '
            'mnuViewDebugXML
            '
            Me.mnuViewDebugXML.Image = Global.Jallavik.ADR.My.Resources.Resources.URLs16
            Me.mnuViewDebugXML.Name = "mnuViewDebugXML"
            resources.ApplyResources(Me.mnuViewDebugXML, "mnuViewDebugXML")
            '
            'mnuSep27
            '
            Me.mnuSep27.Name = "mnuSep27"
            resources.ApplyResources(Me.mnuSep27, "mnuSep27")
            '
            'mnuViewDebugOther
            '
            Me.mnuViewDebugOther.Image = Global.Jallavik.ADR.My.Resources.Resources.Warnings16
            Me.mnuViewDebugOther.Name = "mnuViewDebugOther"
            resources.ApplyResources(Me.mnuViewDebugOther, "mnuViewDebugOther")
            '
            'ToolStripSeparator1
            '
            Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
            resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
            '
            'mnuViewReports
            '
            Me.mnuViewReports.Image = Global.Jallavik.ADR.My.Resources.Resources.tbrPrintPreviews16
            Me.mnuViewReports.Name = "mnuViewReports"
            resources.ApplyResources(Me.mnuViewReports, "mnuViewReports")
            '
            'mnuViewEvents
            '
            Me.mnuViewEvents.Name = "mnuViewEvents"
            resources.ApplyResources(Me.mnuViewEvents, "mnuViewEvents")
            '
            'mnuWin
            '
            Me.mnuWin.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuWinClose, Me.mnuWinCloseAll, Me.mnuSep14, Me.mnuWinVer, Me.mnuWinOri, Me.mnuWinCascade, Me.mnuWinIcons, Me.mnuSep15, Me.mnuWinToolCalcolo})
            Me.mnuWin.Name = "mnuWin"
            resources.ApplyResources(Me.mnuWin, "mnuWin")
            '
            'mnuWinClose
            '
            Me.mnuWinClose.Image = Global.Jallavik.ADR.My.Resources.Resources.tbrWinCloses16
            resources.ApplyResources(Me.mnuWinClose, "mnuWinClose")
            Me.mnuWinClose.Name = "mnuWinClose"
            '
            'mnuWinCloseAll
            '
            Me.mnuWinCloseAll.Image = Global.Jallavik.ADR.My.Resources.Resources.tbrWinCloseAlls16
            resources.ApplyResources(Me.mnuWinCloseAll, "mnuWinCloseAll")
            Me.mnuWinCloseAll.Name = "mnuWinCloseAll"
            '
            'mnuSep14
            '
            Me.mnuSep14.Name = "mnuSep14"
            resources.ApplyResources(Me.mnuSep14, "mnuSep14")
            '
            'mnuWinVer
            '
            Me.mnuWinVer.Image = Global.Jallavik.ADR.My.Resources.Resources.tbrWinVers16
            resources.ApplyResources(Me.mnuWinVer, "mnuWinVer")
            Me.mnuWinVer.Name = "mnuWinVer"
            '
            'mnuWinOri
            '
            Me.mnuWinOri.Image = Global.Jallavik.ADR.My.Resources.Resources.tbrWinOris16
            resources.ApplyResources(Me.mnuWinOri, "mnuWinOri")
            Me.mnuWinOri.Name = "mnuWinOri"
            '
            'mnuWinCascade
            '
            Me.mnuWinCascade.Image = Global.Jallavik.ADR.My.Resources.Resources.tbrWinCascades16
            resources.ApplyResources(Me.mnuWinCascade, "mnuWinCascade")
            Me.mnuWinCascade.Name = "mnuWinCascade"
            '
            'mnuWinIcons
            '
            resources.ApplyResources(Me.mnuWinIcons, "mnuWinIcons")
            Me.mnuWinIcons.Name = "mnuWinIcons"
            '
            'mnuSep15
            '
            Me.mnuSep15.Name = "mnuSep15"
            resources.ApplyResources(Me.mnuSep15, "mnuSep15")
            '
            'mnuWinToolCalcolo
            '
            Me.mnuWinToolCalcolo.Image = Global.Jallavik.ADR.My.Resources.Resources.tbrTools16
            resources.ApplyResources(Me.mnuWinToolCalcolo, "mnuWinToolCalcolo")
            Me.mnuWinToolCalcolo.Name = "mnuWinToolCalcolo"
            '
            'mnuHelp
            '
            Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpContents, Me.mnuHelpIndex, Me.mnuHelpSearch, Me.mnuHelpPDF, Me.mnuSep16, Me.mnuCheckUpdate, Me.mnuFolderUpdate, Me.mnuDelUpdate, Me.mnuDisableUpdate, Me.mnuSep23, Me.mnuHelpNor, Me.mnuHelpOnline, Me.mnuSep18, Me.mnuHelpSegnalazioni, Me.mnuHelpAbout})
            Me.mnuHelp.Name = "mnuHelp"
            resources.ApplyResources(Me.mnuHelp, "mnuHelp")
            '
            'mnuHelpContents
            '
            Me.mnuHelpContents.Image = Global.Jallavik.ADR.My.Resources.Resources.tbrHelps16
            Me.mnuHelpContents.Name = "mnuHelpContents"
            resources.ApplyResources(Me.mnuHelpContents, "mnuHelpContents")
            '
            'mnuHelpIndex
            '
            Me.mnuHelpIndex.Image = Global.Jallavik.ADR.My.Resources.Resources.mnuHelpIndexs16
            resources.ApplyResources(Me.mnuHelpIndex, "mnuHelpIndex")
            Me.mnuHelpIndex.Name = "mnuHelpIndex"
            '
            'mnuHelpSearch
            '
            Me.mnuHelpSearch.Image = Global.Jallavik.ADR.My.Resources.Resources.mnuHelpSearchs16
            resources.ApplyResources(Me.mnuHelpSearch, "mnuHelpSearch")
            Me.mnuHelpSearch.Name = "mnuHelpSearch"
            '
            'mnuHelpPDF
            '
            Me.mnuHelpPDF.Image = Global.Jallavik.ADR.My.Resources.Resources.tbrPDFs16
            Me.mnuHelpPDF.Name = "mnuHelpPDF"
            resources.ApplyResources(Me.mnuHelpPDF, "mnuHelpPDF")
            '
            'mnuSep16
            '
            Me.mnuSep16.Name = "mnuSep16"
            resources.ApplyResources(Me.mnuSep16, "mnuSep16")
            '
            'mnuCheckUpdate
            '
            Me.mnuCheckUpdate.Image = Global.Jallavik.ADR.My.Resources.Resources.tbrCheckUpdates16
            Me.mnuCheckUpdate.Name = "mnuCheckUpdate"
            resources.ApplyResources(Me.mnuCheckUpdate, "mnuCheckUpdate")
            '
            'mnuFolderUpdate
            '
            Me.mnuFolderUpdate.Image = Global.Jallavik.ADR.My.Resources.Resources.mnuFolderUpdates16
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
            'mnuSep23
            '
            Me.mnuSep23.Name = "mnuSep23"
            resources.ApplyResources(Me.mnuSep23, "mnuSep23")
            '
            'mnuHelpNor
            '
            Me.mnuHelpNor.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpNor010, Me.mnuHelpNor020, Me.mnuHelpNor030, Me.mnuHelpNor040, Me.mnuHelpNor050, Me.mnuSep17, Me.mnuHelpNorClassi, Me.mnuHelpNorKemler, Me.mnuHelpNorCP, Me.mnuSep22, Me.mnuHelpClassificazione, Me.mnuHelpDisposizioni, Me.mnuHelpQtaLimitate, Me.mnuHelpGalleria, Me.mnuSep28, Me.mnuHelpOnline1, Me.mnuHelpOnline2})
            Me.mnuHelpNor.Name = "mnuHelpNor"
            resources.ApplyResources(Me.mnuHelpNor, "mnuHelpNor")
            '
            'mnuHelpNor010
            '
            Me.mnuHelpNor010.Image = Global.Jallavik.ADR.My.Resources.Resources.bookInfos16
            Me.mnuHelpNor010.Name = "mnuHelpNor010"
            resources.ApplyResources(Me.mnuHelpNor010, "mnuHelpNor010")
            Me.mnuHelpNor010.Tag = "adr6_Normativa_93a.htm"
            '
            'mnuHelpNor020
            '
            Me.mnuHelpNor020.Image = Global.Jallavik.ADR.My.Resources.Resources.bookInfos16
            Me.mnuHelpNor020.Name = "mnuHelpNor020"
            resources.ApplyResources(Me.mnuHelpNor020, "mnuHelpNor020")
            Me.mnuHelpNor020.Tag = "adr6_Normativa_93b.htm"
            '
            'mnuHelpNor030
            '
            Me.mnuHelpNor030.Image = Global.Jallavik.ADR.My.Resources.Resources.bookInfos16
            Me.mnuHelpNor030.Name = "mnuHelpNor030"
            resources.ApplyResources(Me.mnuHelpNor030, "mnuHelpNor030")
            Me.mnuHelpNor030.Tag = "adr6_Normativa_93c.htm"
            '
            'mnuHelpNor040
            '
            Me.mnuHelpNor040.Image = Global.Jallavik.ADR.My.Resources.Resources.bookInfos16
            Me.mnuHelpNor040.Name = "mnuHelpNor040"
            resources.ApplyResources(Me.mnuHelpNor040, "mnuHelpNor040")
            Me.mnuHelpNor040.Tag = "adr6_Normativa_93d.htm"
            '
            'mnuHelpNor050
            '
            Me.mnuHelpNor050.Image = Global.Jallavik.ADR.My.Resources.Resources.bookInfos16
            Me.mnuHelpNor050.Name = "mnuHelpNor050"
            resources.ApplyResources(Me.mnuHelpNor050, "mnuHelpNor050")
            Me.mnuHelpNor050.Tag = "adr6_Normativa_93h.htm"
            '
            'mnuSep17
            '
            Me.mnuSep17.Name = "mnuSep17"
            resources.ApplyResources(Me.mnuSep17, "mnuSep17")
            '
            'mnuHelpNorClassi
            '
            Me.mnuHelpNorClassi.Image = Global.Jallavik.ADR.My.Resources.Resources.bookInfos16
            Me.mnuHelpNorClassi.Name = "mnuHelpNorClassi"
            resources.ApplyResources(Me.mnuHelpNorClassi, "mnuHelpNorClassi")
            Me.mnuHelpNorClassi.Tag = "adr6_Normativa_Classi.htm"
            '
            'mnuHelpNorKemler
            '
            Me.mnuHelpNorKemler.Image = Global.Jallavik.ADR.My.Resources.Resources.bookInfos16
            Me.mnuHelpNorKemler.Name = "mnuHelpNorKemler"
            resources.ApplyResources(Me.mnuHelpNorKemler, "mnuHelpNorKemler")
            Me.mnuHelpNorKemler.Tag = "adr6_Normativa_Kemler.htm"
            '
            'mnuHelpNorCP
            '
            Me.mnuHelpNorCP.Image = Global.Jallavik.ADR.My.Resources.Resources.bookInfos16
            Me.mnuHelpNorCP.Name = "mnuHelpNorCP"
            resources.ApplyResources(Me.mnuHelpNorCP, "mnuHelpNorCP")
            Me.mnuHelpNorCP.Tag = "adr6_Normativa_Cara.htm"
            '
            'mnuSep22
            '
            Me.mnuSep22.Name = "mnuSep22"
            resources.ApplyResources(Me.mnuSep22, "mnuSep22")
            '
            'mnuHelpClassificazione
            '
            Me.mnuHelpClassificazione.Image = Global.Jallavik.ADR.My.Resources.Resources.bookInfos16
            Me.mnuHelpClassificazione.Name = "mnuHelpClassificazione"
            resources.ApplyResources(Me.mnuHelpClassificazione, "mnuHelpClassificazione")
            Me.mnuHelpClassificazione.Tag = "adr6_Normativa_Classificazione.htm"
            '
            'mnuHelpDisposizioni
            '
            Me.mnuHelpDisposizioni.Image = Global.Jallavik.ADR.My.Resources.Resources.bookInfos16
            Me.mnuHelpDisposizioni.Name = "mnuHelpDisposizioni"
            resources.ApplyResources(Me.mnuHelpDisposizioni, "mnuHelpDisposizioni")
            Me.mnuHelpDisposizioni.Tag = "adr6_Normativa_Disposizioni.htm"
            '
            'mnuHelpQtaLimitate
            '
            Me.mnuHelpQtaLimitate.Image = Global.Jallavik.ADR.My.Resources.Resources.bookInfos16
            Me.mnuHelpQtaLimitate.Name = "mnuHelpQtaLimitate"
            resources.ApplyResources(Me.mnuHelpQtaLimitate, "mnuHelpQtaLimitate")
            Me.mnuHelpQtaLimitate.Tag = "adr6_Normativa_QtaLimitate.htm"
            '
            'mnuHelpGalleria
            '
            Me.mnuHelpGalleria.Image = Global.Jallavik.ADR.My.Resources.Resources.bookInfos16
            Me.mnuHelpGalleria.Name = "mnuHelpGalleria"
            resources.ApplyResources(Me.mnuHelpGalleria, "mnuHelpGalleria")
            Me.mnuHelpGalleria.Tag = "adr6_Normativa_Galleria.htm"
            '
            'mnuSep28
            '
            Me.mnuSep28.Name = "mnuSep28"
            resources.ApplyResources(Me.mnuSep28, "mnuSep28")
            '
            'mnuHelpOnline1
            '
            Me.mnuHelpOnline1.Image = Global.Jallavik.ADR.My.Resources.Resources.URLs16
            Me.mnuHelpOnline1.Name = "mnuHelpOnline1"
            resources.ApplyResources(Me.mnuHelpOnline1, "mnuHelpOnline1")
            '
            'mnuHelpOnline2
            '
            Me.mnuHelpOnline2.Image = Global.Jallavik.ADR.My.Resources.Resources.URLs16
            Me.mnuHelpOnline2.Name = "mnuHelpOnline2"
            resources.ApplyResources(Me.mnuHelpOnline2, "mnuHelpOnline2")
            '
            'mnuHelpOnline
            '
            Me.mnuHelpOnline.Image = Global.Jallavik.ADR.My.Resources.Resources.URLs16
            Me.mnuHelpOnline.Name = "mnuHelpOnline"
            resources.ApplyResources(Me.mnuHelpOnline, "mnuHelpOnline")
            '
            'mnuSep18
            '
            Me.mnuSep18.Name = "mnuSep18"
            resources.ApplyResources(Me.mnuSep18, "mnuSep18")
            '
            'mnuHelpSegnalazioni
            '
            Me.mnuHelpSegnalazioni.Image = Global.Jallavik.ADR.My.Resources.Resources.mnuHelpSuggerimentis16
            Me.mnuHelpSegnalazioni.Name = "mnuHelpSegnalazioni"
            resources.ApplyResources(Me.mnuHelpSegnalazioni, "mnuHelpSegnalazioni")
            '
            'mnuHelpAbout
            '
            Me.mnuHelpAbout.Name = "mnuHelpAbout"
            resources.ApplyResources(Me.mnuHelpAbout, "mnuHelpAbout")
            '
            'txtSearch
            '
            Me.txtSearch.AcceptsReturn = True
            Me.txtSearch.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
            Me.txtSearch.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
            Me.txtSearch.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
            Me.txtSearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
            Me.txtSearch.Margin = New System.Windows.Forms.Padding(2, 0, 10, 0)
            resources.ApplyResources(Me.txtSearch, "txtSearch")
            Me.txtSearch.Name = "txtSearch"
            '
            'mnuSearchOptions
            '
            Me.mnuSearchOptions.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
            Me.mnuSearchOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSearchAll, Me.sepSearch})
            Me.mnuSearchOptions.Image = Global.Jallavik.ADR.My.Resources.Resources.mnuSearchs16
            Me.mnuSearchOptions.Name = "mnuSearchOptions"
            resources.ApplyResources(Me.mnuSearchOptions, "mnuSearchOptions")
            '
            'mnuSearchAll
            '
            Me.mnuSearchAll.Checked = True
            Me.mnuSearchAll.CheckOnClick = True
            Me.mnuSearchAll.CheckState = System.Windows.Forms.CheckState.Checked
            Me.mnuSearchAll.Name = "mnuSearchAll"
            resources.ApplyResources(Me.mnuSearchAll, "mnuSearchAll")
            '
            'sepSearch
            '
            Me.sepSearch.Name = "sepSearch"
            resources.ApplyResources(Me.sepSearch, "sepSearch")
            '
            'panMain
            '
            Me.panMain.Controls.Add(Me.barMain)
            resources.ApplyResources(Me.panMain, "panMain")
            Me.panMain.Name = "panMain"
            Me.panMain.Orientation = System.Windows.Forms.Orientation.Horizontal
            Me.panMain.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
            Me.hlpProv.SetShowHelp(Me.panMain, CType(resources.GetObject("panMain.ShowHelp"), Boolean))
            '
            'barMain
            '
            resources.ApplyResources(Me.barMain, "barMain")
            Me.barMain.ImageScalingSize = New System.Drawing.Size(32, 32)
            Me.barMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbrHome, Me.tbrSep02, Me.tbrRubrica, Me.tbrReportONU, Me.tbrSep00, Me.tbrNewMateria, Me.tbrNewRifiuto, Me.tbrNewCalcolo, Me.tbrSep01, Me.tbrEtichette, Me.tbrArchivio, Me.tbrNews, Me.tbrSep03, Me.tbrSaveAll, Me.buBuy})
            Me.barMain.Name = "barMain"
            Me.hlpProv.SetShowHelp(Me.barMain, CType(resources.GetObject("barMain.ShowHelp"), Boolean))
            Me.barMain.Stretch = True
            '
            'tbrHome
            '
            Me.tbrHome.Image = Global.Jallavik.ADR.My.Resources.Resources.Homes32
            resources.ApplyResources(Me.tbrHome, "tbrHome")
            Me.tbrHome.Name = "tbrHome"
            '
            'tbrSep02
            '
            Me.tbrSep02.MergeIndex = 10
            Me.tbrSep02.Name = "tbrSep02"
            resources.ApplyResources(Me.tbrSep02, "tbrSep02")
            '
            'tbrRubrica
            '
            Me.tbrRubrica.Image = Global.Jallavik.ADR.My.Resources.Resources.tbrRubricas32
            resources.ApplyResources(Me.tbrRubrica, "tbrRubrica")
            Me.tbrRubrica.MergeIndex = 1
            Me.tbrRubrica.Name = "tbrRubrica"
            '
            'tbrReportONU
            '
            Me.tbrReportONU.Image = Global.Jallavik.ADR.My.Resources.Resources.rptONUs32
            resources.ApplyResources(Me.tbrReportONU, "tbrReportONU")
            Me.tbrReportONU.Name = "tbrReportONU"
            '
            'tbrSep00
            '
            Me.tbrSep00.MergeIndex = 2
            Me.tbrSep00.Name = "tbrSep00"
            resources.ApplyResources(Me.tbrSep00, "tbrSep00")
            '
            'tbrNewMateria
            '
            Me.tbrNewMateria.Image = Global.Jallavik.ADR.My.Resources.Resources.tbrNewDocONUs32
            resources.ApplyResources(Me.tbrNewMateria, "tbrNewMateria")
            Me.tbrNewMateria.MergeIndex = 4
            Me.tbrNewMateria.Name = "tbrNewMateria"
            '
            'tbrNewRifiuto
            '
            Me.tbrNewRifiuto.Image = Global.Jallavik.ADR.My.Resources.Resources.tbrNewDocCERs32
            resources.ApplyResources(Me.tbrNewRifiuto, "tbrNewRifiuto")
            Me.tbrNewRifiuto.MergeIndex = 3
            Me.tbrNewRifiuto.Name = "tbrNewRifiuto"
            '
            'tbrNewCalcolo
            '
            Me.tbrNewCalcolo.Image = Global.Jallavik.ADR.My.Resources.Resources.tbrNewDocESEs32
            resources.ApplyResources(Me.tbrNewCalcolo, "tbrNewCalcolo")
            Me.tbrNewCalcolo.MergeIndex = 5
            Me.tbrNewCalcolo.Name = "tbrNewCalcolo"
            '
            'tbrSep01
            '
            Me.tbrSep01.MergeIndex = 6
            Me.tbrSep01.Name = "tbrSep01"
            resources.ApplyResources(Me.tbrSep01, "tbrSep01")
            '
            'tbrEtichette
            '
            Me.tbrEtichette.Image = Global.Jallavik.ADR.My.Resources.Resources.tbrEtis32
            resources.ApplyResources(Me.tbrEtichette, "tbrEtichette")
            Me.tbrEtichette.MergeIndex = 8
            Me.tbrEtichette.Name = "tbrEtichette"
            '
            'tbrArchivio
            '
            Me.tbrArchivio.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuArchivioMostra, Me.mnuSep19, Me.mnuArchivioMateria, Me.mnuArchivioRifiuto, Me.mnuArchivioCalcolo, Me.mnuSep20, Me.mnuArchivioClass, Me.mnuArchivioTrash, Me.mnuSep21, Me.mnuArchivioDoc})
            Me.tbrArchivio.Image = Global.Jallavik.ADR.My.Resources.Resources.arcAlls32
            resources.ApplyResources(Me.tbrArchivio, "tbrArchivio")
            Me.tbrArchivio.MergeIndex = 7
            Me.tbrArchivio.Name = "tbrArchivio"
            '
            'mnuArchivioMostra
            '
            Me.mnuArchivioMostra.Checked = True
            Me.mnuArchivioMostra.CheckOnClick = True
            Me.mnuArchivioMostra.CheckState = System.Windows.Forms.CheckState.Checked
            resources.ApplyResources(Me.mnuArchivioMostra, "mnuArchivioMostra")
            Me.mnuArchivioMostra.Name = "mnuArchivioMostra"
            '
            'mnuSep19
            '
            Me.mnuSep19.Name = "mnuSep19"
            resources.ApplyResources(Me.mnuSep19, "mnuSep19")
            '
            'mnuArchivioMateria
            '
            Me.mnuArchivioMateria.Image = Global.Jallavik.ADR.My.Resources.Resources.arcONUs16
            resources.ApplyResources(Me.mnuArchivioMateria, "mnuArchivioMateria")
            Me.mnuArchivioMateria.Name = "mnuArchivioMateria"
            '
            'mnuArchivioRifiuto
            '
            Me.mnuArchivioRifiuto.Image = Global.Jallavik.ADR.My.Resources.Resources.arcCERs16
            resources.ApplyResources(Me.mnuArchivioRifiuto, "mnuArchivioRifiuto")
            Me.mnuArchivioRifiuto.Name = "mnuArchivioRifiuto"
            '
            'mnuArchivioCalcolo
            '
            Me.mnuArchivioCalcolo.Image = Global.Jallavik.ADR.My.Resources.Resources.arcESEs16
            resources.ApplyResources(Me.mnuArchivioCalcolo, "mnuArchivioCalcolo")
            Me.mnuArchivioCalcolo.Name = "mnuArchivioCalcolo"
            '
            'mnuSep20
            '
            Me.mnuSep20.Name = "mnuSep20"
            resources.ApplyResources(Me.mnuSep20, "mnuSep20")
            '
            'mnuArchivioClass
            '
            Me.mnuArchivioClass.Image = Global.Jallavik.ADR.My.Resources.Resources.arcCLAs16
            resources.ApplyResources(Me.mnuArchivioClass, "mnuArchivioClass")
            Me.mnuArchivioClass.Name = "mnuArchivioClass"
            '
            'mnuArchivioTrash
            '
            Me.mnuArchivioTrash.Image = Global.Jallavik.ADR.My.Resources.Resources.arcTRAs16
            resources.ApplyResources(Me.mnuArchivioTrash, "mnuArchivioTrash")
            Me.mnuArchivioTrash.Name = "mnuArchivioTrash"
            '
            'mnuSep21
            '
            Me.mnuSep21.Name = "mnuSep21"
            resources.ApplyResources(Me.mnuSep21, "mnuSep21")
            '
            'mnuArchivioDoc
            '
            Me.mnuArchivioDoc.Image = Global.Jallavik.ADR.My.Resources.Resources.arcAlls16
            resources.ApplyResources(Me.mnuArchivioDoc, "mnuArchivioDoc")
            Me.mnuArchivioDoc.Name = "mnuArchivioDoc"
            '
            'tbrNews
            '
            Me.tbrNews.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNews01, Me.mnuNews02, Me.mnuNews03})
            Me.tbrNews.Image = Global.Jallavik.ADR.My.Resources.Resources.tbrRSSs32
            resources.ApplyResources(Me.tbrNews, "tbrNews")
            Me.tbrNews.MergeIndex = 9
            Me.tbrNews.Name = "tbrNews"
            '
            'mnuNews01
            '
            Me.mnuNews01.Name = "mnuNews01"
            resources.ApplyResources(Me.mnuNews01, "mnuNews01")
            Me.mnuNews01.Tag = "https://www.newsfeed.example/it/merci-pericolose?format=feed&type=rss"
            '
            'mnuNews02
            '
            Me.mnuNews02.Name = "mnuNews02"
            resources.ApplyResources(Me.mnuNews02, "mnuNews02")
            Me.mnuNews02.Tag = "https://www.newsfeed.example/it/merci-pericolose/documenti-merci-pericolose?format=fee" &
    "d&type=rss"
            '
            'mnuNews03
            '
            Me.mnuNews03.Name = "mnuNews03"
            resources.ApplyResources(Me.mnuNews03, "mnuNews03")
            Me.mnuNews03.Tag = "https://www.newsfeed.example/it/merci-pericolose/legislazione-merci-pericolose?format=" &
    "feed&type=rss"
            '
            'tbrSep03
            '
            Me.tbrSep03.Name = "tbrSep03"
            resources.ApplyResources(Me.tbrSep03, "tbrSep03")
            '
            'tbrSaveAll
            '
            Me.tbrSaveAll.Image = Global.Jallavik.ADR.My.Resources.Resources.tbrSaveAlls32
            resources.ApplyResources(Me.tbrSaveAll, "tbrSaveAll")
            Me.tbrSaveAll.MergeIndex = 90
            Me.tbrSaveAll.Name = "tbrSaveAll"
            '
            'buBuy
            '
            Me.buBuy.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
            resources.ApplyResources(Me.buBuy, "buBuy")
            Me.buBuy.MergeIndex = 90
            Me.buBuy.Name = "buBuy"
            '
            'panArchivio
            '
            Me.panArchivio.Controls.Add(Me.Navibar)
            resources.ApplyResources(Me.panArchivio, "panArchivio")
            Me.panArchivio.Name = "panArchivio"
            Me.hlpProv.SetShowHelp(Me.panArchivio, CType(resources.GetObject("panArchivio.ShowHelp"), Boolean))
            '
            'Navibar
            '
            resources.ApplyResources(Me.Navibar, "Navibar")
            Me.Navibar.Collapsed = False
            Me.Navibar.LayoutStyle = Jallavik.ADR.Core.ucCassNavibarStyle.Expanded
            Me.Navibar.Name = "Navibar"
            Me.hlpProv.SetShowHelp(Me.Navibar, CType(resources.GetObject("Navibar.ShowHelp"), Boolean))
            '
            'spiMain
            '
            resources.ApplyResources(Me.spiMain, "spiMain")
            Me.spiMain.Name = "spiMain"
            Me.hlpProv.SetShowHelp(Me.spiMain, CType(resources.GetObject("spiMain.ShowHelp"), Boolean))
            Me.spiMain.TabStop = False
            '
            'barStatus
            '
            Me.barStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.labInfo, Me.panProText, Me.panProBar, Me.labDemo, Me.labADR, Me.labAzienda, Me.panDatabase, Me.labTime, Me.buLocale})
            resources.ApplyResources(Me.barStatus, "barStatus")
            Me.barStatus.Name = "barStatus"
            Me.barStatus.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
            Me.hlpProv.SetShowHelp(Me.barStatus, CType(resources.GetObject("barStatus.ShowHelp"), Boolean))
            '
            'labInfo
            '
            Me.labInfo.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
            resources.ApplyResources(Me.labInfo, "labInfo")
            Me.labInfo.Name = "labInfo"
            Me.labInfo.Spring = True
            '
            'panProText
            '
            Me.panProText.Image = Global.Jallavik.ADR.My.Resources.Resources.UpdZZZs16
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
            'labDemo
            '
            Me.labDemo.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
            Me.labDemo.IsLink = True
            Me.labDemo.Name = "labDemo"
            resources.ApplyResources(Me.labDemo, "labDemo")
            '
            'labADR
            '
            Me.labADR.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
            Me.labADR.Image = Global.Jallavik.ADR.My.Resources.Resources.tbrNormas16
            Me.labADR.Name = "labADR"
            resources.ApplyResources(Me.labADR, "labADR")
            '
            'labAzienda
            '
            Me.labAzienda.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
            Me.labAzienda.Image = Global.Jallavik.ADR.My.Resources.Resources.azTMPs16
            Me.labAzienda.Name = "labAzienda"
            resources.ApplyResources(Me.labAzienda, "labAzienda")
            '
            'panDatabase
            '
            Me.panDatabase.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
            Me.panDatabase.Image = Global.Jallavik.ADR.My.Resources.Resources.tbrConnects16
            Me.panDatabase.Name = "panDatabase"
            resources.ApplyResources(Me.panDatabase, "panDatabase")
            '
            'labTime
            '
            Me.labTime.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
            Me.labTime.Image = Global.Jallavik.ADR.My.Resources.Resources.clock16
            Me.labTime.Name = "labTime"
            resources.ApplyResources(Me.labTime, "labTime")
            '
            'buLocale
            '
            Me.buLocale.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
            Me.buLocale.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLocaleITA, Me.mnuLocaleENG})
            Me.buLocale.Image = Global.Jallavik.ADR.My.Resources.Resources.mnuLocaleITs16
            resources.ApplyResources(Me.buLocale, "buLocale")
            Me.buLocale.Name = "buLocale"
            '
            'mnuLocaleITA
            '
            Me.mnuLocaleITA.Image = Global.Jallavik.ADR.My.Resources.Resources.mnuLocaleITs16
            Me.mnuLocaleITA.Name = "mnuLocaleITA"
            resources.ApplyResources(Me.mnuLocaleITA, "mnuLocaleITA")
            '
            'mnuLocaleENG
            '
            Me.mnuLocaleENG.Image = Global.Jallavik.ADR.My.Resources.Resources.mnuLocaleENs16
            Me.mnuLocaleENG.Name = "mnuLocaleENG"
            resources.ApplyResources(Me.mnuLocaleENG, "mnuLocaleENG")
            '
            'il32
            '
            Me.il32.ImageStream = CType(resources.GetObject("il32.ImageStream"), System.Windows.Forms.ImageListStreamer)
            Me.il32.TransparentColor = System.Drawing.Color.Transparent
            Me.il32.Images.SetKeyName(0, "ArcTra16.ico")
            Me.il32.Images.SetKeyName(1, "ArcAll16.ico")
            Me.il32.Images.SetKeyName(2, "ArcCALVIVAN16.ico")
            Me.il32.Images.SetKeyName(3, "ArcEse16.ico")
            Me.il32.Images.SetKeyName(4, "ArcCla16.ico")
            '
            'timTime
            '
            Me.timTime.Enabled = True
            Me.timTime.Interval = 1000
            '
            'PrintDialog1
            '
            Me.PrintDialog1.UseEXDialog = True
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
            'controller
            '
            Me.controller.BorderStyle = System.Windows.Forms.BorderStyle.None
            Me.controller.Image = Nothing
            Me.controller.ParentForm = Me
            '
            'mdiMain
            '
            resources.ApplyResources(Me, "$this")
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.Controls.Add(Me.spiMain)
            Me.Controls.Add(Me.panArchivio)
            Me.Controls.Add(Me.panMain)
            Me.Controls.Add(Me.barStatus)
            Me.Controls.Add(Me.barMenu)
            Me.IsMdiContainer = True
            Me.MainMenuStrip = Me.barMenu
            Me.Name = "mdiMain"
            Me.hlpProv.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
            Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
            Me.barMenu.ResumeLayout(False)
            Me.barMenu.PerformLayout()
            Me.panMain.ResumeLayout(False)
            Me.panMain.PerformLayout()
            Me.barMain.ResumeLayout(False)
            Me.barMain.PerformLayout()
            Me.panArchivio.ResumeLayout(False)
            Me.barStatus.ResumeLayout(False)
            Me.barStatus.PerformLayout()
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub

#End Region

    End Class

End Namespace
