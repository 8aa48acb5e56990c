<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHome
    Inherits Jallavik.Framework.UI.DockingSuite.Docking.DockContent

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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHome))
        Me.webHome = New WebBrowserStandIn.WebBrowser
        Me.barMain = New System.Windows.Forms.ToolStrip
        Me.sepMain001 = New System.Windows.Forms.ToolStripSeparator
        Me.tbrHomeSettings = New System.Windows.Forms.ToolStripButton
        Me.tbrPrintPreview = New System.Windows.Forms.ToolStripButton
        Me.tbrPrint = New System.Windows.Forms.ToolStripButton
        Me.tbrExport = New System.Windows.Forms.ToolStripButton
        Me.barFile = New System.Windows.Forms.MenuStrip
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileExport = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFilePrint = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFilePrintPreview = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuStrumenti = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuStrumentiHomeSettings = New System.Windows.Forms.ToolStripMenuItem
        Me.barMain.SuspendLayout()
        Me.barFile.SuspendLayout()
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
        'barMain
        '
        resources.ApplyResources(Me.barMain, "barMain")
        Me.barMain.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.barMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.sepMain001, Me.tbrHomeSettings, Me.tbrPrintPreview, Me.tbrPrint, Me.tbrExport})
        Me.barMain.Name = "barMain"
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
        Me.barFile.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuStrumenti})
        Me.barFile.Name = "barFile"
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
        Me.mnuStrumentiHomeSettings.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrHomeSettings16
        Me.mnuStrumentiHomeSettings.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.mnuStrumentiHomeSettings.MergeIndex = 8
        Me.mnuStrumentiHomeSettings.Name = "mnuStrumentiHomeSettings"
        '
        'frmHome
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.barFile)
        Me.Controls.Add(Me.barMain)
        Me.Controls.Add(Me.webHome)
        Me.Name = "frmHome"
        Me.TabText = "Home"
        Me.barMain.ResumeLayout(False)
        Me.barMain.PerformLayout()
        Me.barFile.ResumeLayout(False)
        Me.barFile.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents webHome As WebBrowserStandIn.WebBrowser
    Protected WithEvents barMain As System.Windows.Forms.ToolStrip
    Protected WithEvents sepMain001 As System.Windows.Forms.ToolStripSeparator
    Protected WithEvents tbrPrintPreview As System.Windows.Forms.ToolStripButton
    Protected WithEvents tbrPrint As System.Windows.Forms.ToolStripButton
    Protected WithEvents tbrExport As System.Windows.Forms.ToolStripButton
    Protected WithEvents barFile As System.Windows.Forms.MenuStrip
    Protected WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents mnuFileExport As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents mnuFilePrint As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents mnuFilePrintPreview As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents tbrHomeSettings As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuStrumenti As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStrumentiHomeSettings As System.Windows.Forms.ToolStripMenuItem
End Class
