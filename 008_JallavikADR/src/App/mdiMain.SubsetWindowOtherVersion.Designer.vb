Namespace App
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mdiMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mdiMain))
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.barMenu = New System.Windows.Forms.MenuStrip()
        Me.txtSearch = New System.Windows.Forms.ToolStripTextBox()
        Me.mnuSearchOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSearchAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepSearch = New System.Windows.Forms.ToolStripSeparator()
        Me.panMain = New System.Windows.Forms.ToolStripPanel()
        Me.barMain = New System.Windows.Forms.ToolStrip()
        Me.buBuy = New System.Windows.Forms.ToolStripButton()
        Me.barStatus = New System.Windows.Forms.StatusStrip()
        Me.labInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.panProText = New System.Windows.Forms.ToolStripStatusLabel()
        Me.panProBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.labDemo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.labClipboard = New System.Windows.Forms.ToolStripStatusLabel()
        Me.labADR = New System.Windows.Forms.ToolStripStatusLabel()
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
        Me.barMenu.SuspendLayout()
        Me.panMain.SuspendLayout()
        Me.barMain.SuspendLayout()
        Me.barStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'barMenu
        '
        Me.barMenu.GripMargin = New System.Windows.Forms.Padding(2)
        Me.barMenu.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.barMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.txtSearch, Me.mnuSearchOptions})
        Me.barMenu.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        resources.ApplyResources(Me.barMenu, "barMenu")
        Me.barMenu.Name = "barMenu"
        Me.hlpProv.SetShowHelp(Me.barMenu, CType(resources.GetObject("barMenu.ShowHelp"), Boolean))
        Me.barMenu.ShowItemToolTips = True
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
        Me.mnuSearchOptions.Image = My.Resources.Resources.mnuSearchs16
        Me.mnuSearchOptions.Name = "mnuSearchOptions"
        resources.ApplyResources(Me.mnuSearchOptions, "mnuSearchOptions")
        '
        'mnuSearchAll
        '
        Me.mnuSearchAll.Checked = True
        Me.mnuSearchAll.CheckOnClick = True
        Me.mnuSearchAll.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.mnuSearchAll, "mnuSearchAll")
        Me.mnuSearchAll.Name = "mnuSearchAll"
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
        Me.barMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buBuy})
        Me.barMain.Name = "barMain"
        Me.hlpProv.SetShowHelp(Me.barMain, CType(resources.GetObject("barMain.ShowHelp"), Boolean))
        Me.barMain.Stretch = True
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
        Me.barStatus.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.barStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.labInfo, Me.panProText, Me.panProBar, Me.labDemo, Me.labClipboard, Me.labADR, Me.panDatabase, Me.labTime, Me.buLocale})
        resources.ApplyResources(Me.barStatus, "barStatus")
        Me.barStatus.Name = "barStatus"
        Me.barStatus.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.hlpProv.SetShowHelp(Me.barStatus, CType(resources.GetObject("barStatus.ShowHelp"), Boolean))
        Me.barStatus.ShowItemToolTips = True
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
        Me.panProText.Image = My.Resources.Resources.UpdZZZs16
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
        'labClipboard
        '
        Me.labClipboard.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.labClipboard.Image = My.Resources.Resources.tbrPastes16
        resources.ApplyResources(Me.labClipboard, "labClipboard")
        Me.labClipboard.Name = "labClipboard"
        '
        'labADR
        '
        Me.labADR.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.labADR.Image = My.Resources.Resources.tbrNormas16
        resources.ApplyResources(Me.labADR, "labADR")
        Me.labADR.Name = "labADR"
        '
        'panDatabase
        '
        Me.panDatabase.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.panDatabase.Image = My.Resources.Resources.tbrConnects16
        resources.ApplyResources(Me.panDatabase, "panDatabase")
        Me.panDatabase.Name = "panDatabase"
        '
        'labTime
        '
        Me.labTime.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.labTime.Image = My.Resources.Resources.clock16
        resources.ApplyResources(Me.labTime, "labTime")
        Me.labTime.Name = "labTime"
        '
        'buLocale
        '
        Me.buLocale.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buLocale.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLocaleITA, Me.mnuLocaleENG})
        Me.buLocale.Image = My.Resources.Resources.mnuLocaleITs16
        resources.ApplyResources(Me.buLocale, "buLocale")
        Me.buLocale.Name = "buLocale"
        '
        'mnuLocaleITA
        '
        Me.mnuLocaleITA.Image = My.Resources.Resources.mnuLocaleITs16
        Me.mnuLocaleITA.Name = "mnuLocaleITA"
        resources.ApplyResources(Me.mnuLocaleITA, "mnuLocaleITA")
        '
        'mnuLocaleENG
        '
        Me.mnuLocaleENG.Image = My.Resources.Resources.mnuLocaleENs16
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
        'mdiMain
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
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
        Me.barStatus.ResumeLayout(False)
        Me.barStatus.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents labDemo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents panMain As System.Windows.Forms.ToolStripPanel
    Friend WithEvents barMain As System.Windows.Forms.ToolStrip
    Friend WithEvents il32 As System.Windows.Forms.ImageList
    Friend WithEvents comOpenDB As System.Windows.Forms.OpenFileDialog
    Friend WithEvents comSaveDB As System.Windows.Forms.SaveFileDialog
    Friend WithEvents sepSearch As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents panDatabase As ToolStripStatusLabel
    Friend WithEvents mnuLocaleITA As ToolStripMenuItem
    Friend WithEvents mnuLocaleENG As ToolStripMenuItem
End Class
End Namespace
