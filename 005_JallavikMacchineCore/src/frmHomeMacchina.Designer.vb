<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHomeMacchina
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHomeMacchina))
        Me.webHome = New WebBrowserStandIn.WebBrowser()
        Me.barFile = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFilePrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFilePrintPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.barMain = New System.Windows.Forms.ToolStrip()
        Me.sepMain001 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbrPrintPreview = New System.Windows.Forms.ToolStripButton()
        Me.tbrPrint = New System.Windows.Forms.ToolStripButton()
        Me.tbrExport = New System.Windows.Forms.ToolStripButton()
        Me.barFile.SuspendLayout()
        Me.barMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'webHome
        '
        resources.ApplyResources(Me.webHome, "webHome")
        Me.webHome.IsWebBrowserContextMenuEnabled = False
        Me.webHome.MinimumSize = New System.Drawing.Size(20, 20)
        Me.webHome.Name = "webHome"
        Me.webHome.WebBrowserShortcutsEnabled = False
        '
        'barFile
        '
        Me.barFile.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile})
        resources.ApplyResources(Me.barFile, "barFile")
        Me.barFile.Name = "barFile"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileExport, Me.mnuFilePrint, Me.mnuFilePrintPreview})
        Me.mnuFile.MergeAction = System.Windows.Forms.MergeAction.MatchOnly
        Me.mnuFile.Name = "mnuFile"
        resources.ApplyResources(Me.mnuFile, "mnuFile")
        '
        'mnuFileExport
        '
        Me.mnuFileExport.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrExports16
        Me.mnuFileExport.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.mnuFileExport.MergeIndex = 6
        Me.mnuFileExport.Name = "mnuFileExport"
        resources.ApplyResources(Me.mnuFileExport, "mnuFileExport")
        '
        'mnuFilePrint
        '
        Me.mnuFilePrint.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrPrints16
        Me.mnuFilePrint.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.mnuFilePrint.MergeIndex = 6
        Me.mnuFilePrint.Name = "mnuFilePrint"
        resources.ApplyResources(Me.mnuFilePrint, "mnuFilePrint")
        '
        'mnuFilePrintPreview
        '
        Me.mnuFilePrintPreview.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrPrintPreviews16
        Me.mnuFilePrintPreview.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.mnuFilePrintPreview.MergeIndex = 6
        Me.mnuFilePrintPreview.Name = "mnuFilePrintPreview"
        resources.ApplyResources(Me.mnuFilePrintPreview, "mnuFilePrintPreview")
        '
        'barMain
        '
        Me.barMain.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.barMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.sepMain001, Me.tbrPrintPreview, Me.tbrPrint, Me.tbrExport})
        resources.ApplyResources(Me.barMain, "barMain")
        Me.barMain.Name = "barMain"
        '
        'sepMain001
        '
        Me.sepMain001.Name = "sepMain001"
        resources.ApplyResources(Me.sepMain001, "sepMain001")
        '
        'tbrPrintPreview
        '
        Me.tbrPrintPreview.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrPrintPreviews24
        resources.ApplyResources(Me.tbrPrintPreview, "tbrPrintPreview")
        Me.tbrPrintPreview.Name = "tbrPrintPreview"
        '
        'tbrPrint
        '
        Me.tbrPrint.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrPrints24
        resources.ApplyResources(Me.tbrPrint, "tbrPrint")
        Me.tbrPrint.Name = "tbrPrint"
        '
        'tbrExport
        '
        Me.tbrExport.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrExports24
        resources.ApplyResources(Me.tbrExport, "tbrExport")
        Me.tbrExport.Name = "tbrExport"
        '
        'frmHomeMacchina
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.barFile)
        Me.Controls.Add(Me.barMain)
        Me.Controls.Add(Me.webHome)
        Me.Name = "frmHomeMacchina"
        Me.TabText = "Machinery Home"
        Me.barFile.ResumeLayout(false)
        Me.barFile.PerformLayout
        Me.barMain.ResumeLayout(false)
        Me.barMain.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents webHome As WebBrowserStandIn.WebBrowser
    Protected WithEvents barFile As System.Windows.Forms.MenuStrip
    Protected WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents mnuFileExport As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents mnuFilePrint As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents mnuFilePrintPreview As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents barMain As System.Windows.Forms.ToolStrip
    Protected WithEvents sepMain001 As System.Windows.Forms.ToolStripSeparator
    Protected WithEvents tbrPrintPreview As System.Windows.Forms.ToolStripButton
    Protected WithEvents tbrPrint As System.Windows.Forms.ToolStripButton
    Protected WithEvents tbrExport As System.Windows.Forms.ToolStripButton
End Class
