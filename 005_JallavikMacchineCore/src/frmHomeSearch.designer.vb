<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHomeSearch
    Inherits Jallavik.Framework.UI.DockingSuite.Docking.DockContent

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHomeSearch))
        Me.barMain = New System.Windows.Forms.ToolStrip()
        Me.sepMain001 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbrHomeSettings = New System.Windows.Forms.ToolStripButton()
        Me.tbrPrintPreview = New System.Windows.Forms.ToolStripButton()
        Me.tbrPrint = New System.Windows.Forms.ToolStripButton()
        Me.tbrExport = New System.Windows.Forms.ToolStripButton()
        Me.barFile = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFilePrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFilePrintPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStrumenti = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStrumentiHomeSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.webHome = New WebBrowserStandIn.WebBrowser()
        Me.timRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.hlpProv = New System.Windows.Forms.HelpProvider()
        Me.barMain.SuspendLayout()
        Me.barFile.SuspendLayout()
        Me.SuspendLayout()
        '
        'barMain
        '
        resources.ApplyResources(Me.barMain, "barMain")
        Me.hlpProv.SetHelpKeyword(Me.barMain, resources.GetString("barMain.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.barMain, CType(resources.GetObject("barMain.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.barMain, resources.GetString("barMain.HelpString"))
        Me.barMain.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.barMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.sepMain001, Me.tbrHomeSettings, Me.tbrPrintPreview, Me.tbrPrint, Me.tbrExport})
        Me.barMain.Name = "barMain"
        Me.hlpProv.SetShowHelp(Me.barMain, CType(resources.GetObject("barMain.ShowHelp"), Boolean))
        '
        'sepMain001
        '
        resources.ApplyResources(Me.sepMain001, "sepMain001")
        Me.sepMain001.Name = "sepMain001"
        '
        'tbrHomeSettings
        '
        resources.ApplyResources(Me.tbrHomeSettings, "tbrHomeSettings")
        Me.tbrHomeSettings.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrHomeSettings24
        Me.tbrHomeSettings.Name = "tbrHomeSettings"
        '
        'tbrPrintPreview
        '
        resources.ApplyResources(Me.tbrPrintPreview, "tbrPrintPreview")
        Me.tbrPrintPreview.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrPrintPreviews24
        Me.tbrPrintPreview.Name = "tbrPrintPreview"
        '
        'tbrPrint
        '
        resources.ApplyResources(Me.tbrPrint, "tbrPrint")
        Me.tbrPrint.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrPrints24
        Me.tbrPrint.Name = "tbrPrint"
        '
        'tbrExport
        '
        resources.ApplyResources(Me.tbrExport, "tbrExport")
        Me.tbrExport.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrExports24
        Me.tbrExport.Name = "tbrExport"
        '
        'barFile
        '
        resources.ApplyResources(Me.barFile, "barFile")
        Me.hlpProv.SetHelpKeyword(Me.barFile, resources.GetString("barFile.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.barFile, CType(resources.GetObject("barFile.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.barFile, resources.GetString("barFile.HelpString"))
        Me.barFile.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuStrumenti})
        Me.barFile.Name = "barFile"
        Me.hlpProv.SetShowHelp(Me.barFile, CType(resources.GetObject("barFile.ShowHelp"), Boolean))
        '
        'mnuFile
        '
        resources.ApplyResources(Me.mnuFile, "mnuFile")
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileExport, Me.mnuFilePrint, Me.mnuFilePrintPreview})
        Me.mnuFile.MergeAction = System.Windows.Forms.MergeAction.MatchOnly
        Me.mnuFile.Name = "mnuFile"
        '
        'mnuFileExport
        '
        resources.ApplyResources(Me.mnuFileExport, "mnuFileExport")
        Me.mnuFileExport.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrExports16
        Me.mnuFileExport.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.mnuFileExport.MergeIndex = 6
        Me.mnuFileExport.Name = "mnuFileExport"
        '
        'mnuFilePrint
        '
        resources.ApplyResources(Me.mnuFilePrint, "mnuFilePrint")
        Me.mnuFilePrint.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrPrints16
        Me.mnuFilePrint.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.mnuFilePrint.MergeIndex = 6
        Me.mnuFilePrint.Name = "mnuFilePrint"
        '
        'mnuFilePrintPreview
        '
        resources.ApplyResources(Me.mnuFilePrintPreview, "mnuFilePrintPreview")
        Me.mnuFilePrintPreview.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrPrintPreviews16
        Me.mnuFilePrintPreview.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.mnuFilePrintPreview.MergeIndex = 6
        Me.mnuFilePrintPreview.Name = "mnuFilePrintPreview"
        '
        'mnuStrumenti
        '
        resources.ApplyResources(Me.mnuStrumenti, "mnuStrumenti")
        Me.mnuStrumenti.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuStrumentiHomeSettings})
        Me.mnuStrumenti.MergeAction = System.Windows.Forms.MergeAction.MatchOnly
        Me.mnuStrumenti.Name = "mnuStrumenti"
        '
        'mnuStrumentiHomeSettings
        '
        resources.ApplyResources(Me.mnuStrumentiHomeSettings, "mnuStrumentiHomeSettings")
        Me.mnuStrumentiHomeSettings.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.mnuStrumentiHomeSettings.MergeIndex = 8
        Me.mnuStrumentiHomeSettings.Name = "mnuStrumentiHomeSettings"
        '
        'webHome
        '
        resources.ApplyResources(Me.webHome, "webHome")
        Me.hlpProv.SetHelpKeyword(Me.webHome, resources.GetString("webHome.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.webHome, CType(resources.GetObject("webHome.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.webHome, resources.GetString("webHome.HelpString"))
        Me.webHome.IsWebBrowserContextMenuEnabled = False
        Me.webHome.MinimumSize = New System.Drawing.Size(20, 20)
        Me.webHome.Name = "webHome"
        Me.hlpProv.SetShowHelp(Me.webHome, CType(resources.GetObject("webHome.ShowHelp"), Boolean))
        Me.webHome.WebBrowserShortcutsEnabled = False
        '
        'timRefresh
        '
        Me.timRefresh.Interval = 50
        Me.timRefresh.Enabled = False
        '
        'hlpProv
        '
        resources.ApplyResources(Me.hlpProv, "hlpProv")
        '
        'frmHomeSearch
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.barMain)
        Me.Controls.Add(Me.barFile)
        Me.Controls.Add(Me.webHome)
        Me.hlpProv.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.Name = "frmHomeSearch"
        Me.hlpProv.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.TabText = "Ricerca testo"
        Me.barMain.ResumeLayout(False)
        Me.barMain.PerformLayout()
        Me.barFile.ResumeLayout(False)
        Me.barFile.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Protected WithEvents barMain As System.Windows.Forms.ToolStrip
    Protected WithEvents sepMain001 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbrHomeSettings As System.Windows.Forms.ToolStripButton
    Protected WithEvents tbrPrintPreview As System.Windows.Forms.ToolStripButton
    Protected WithEvents tbrPrint As System.Windows.Forms.ToolStripButton
    Protected WithEvents tbrExport As System.Windows.Forms.ToolStripButton
    Protected WithEvents barFile As System.Windows.Forms.MenuStrip
    Protected WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents mnuFileExport As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents mnuFilePrint As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents mnuFilePrintPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStrumenti As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStrumentiHomeSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents webHome As WebBrowserStandIn.WebBrowser
    Friend WithEvents timRefresh As System.Windows.Forms.Timer
    Public WithEvents hlpProv As System.Windows.Forms.HelpProvider

End Class
