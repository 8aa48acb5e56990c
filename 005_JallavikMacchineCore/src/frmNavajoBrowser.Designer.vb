<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNavajoBrowser
    Inherits Jallavik.Framework.UI.DockingSuite.Docking.DockContent

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNavajoBrowser))
        Me.webView = New WebBrowserStandIn.WebBrowser
        Me.barMain = New System.Windows.Forms.ToolStrip
        Me.tbrPrevious = New System.Windows.Forms.ToolStripButton
        Me.tbrNext = New System.Windows.Forms.ToolStripButton
        Me.sepMain000 = New System.Windows.Forms.ToolStripSeparator
        Me.buHome = New System.Windows.Forms.ToolStripButton
        Me.sepMain001 = New System.Windows.Forms.ToolStripSeparator
        Me.tbrProxySettings = New System.Windows.Forms.ToolStripButton
        Me.tbrPrintPreview = New System.Windows.Forms.ToolStripButton
        Me.tbrPrint = New System.Windows.Forms.ToolStripButton
        Me.tbrExport = New System.Windows.Forms.ToolStripButton
        Me.barFile = New System.Windows.Forms.MenuStrip
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileExport = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFilePrint = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFilePrintPreview = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewPrevious = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewNext = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuViewHome = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuStrumenti = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToolsProxy = New System.Windows.Forms.ToolStripMenuItem
        Me.barStatus = New System.Windows.Forms.StatusStrip
        Me.panProgress = New System.Windows.Forms.ToolStripProgressBar
        Me.barMain.SuspendLayout()
        Me.barFile.SuspendLayout()
        Me.barStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'webView
        '
        Me.webView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.webView.IsWebBrowserContextMenuEnabled = False
        Me.webView.Location = New System.Drawing.Point(0, 0)
        Me.webView.MinimumSize = New System.Drawing.Size(20, 20)
        Me.webView.Name = "webView"
        Me.webView.Size = New System.Drawing.Size(434, 411)
        Me.webView.TabIndex = 1
        Me.webView.WebBrowserShortcutsEnabled = False
        '
        'barMain
        '
        Me.barMain.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.barMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbrPrevious, Me.tbrNext, Me.sepMain000, Me.buHome, Me.sepMain001, Me.tbrProxySettings, Me.tbrPrintPreview, Me.tbrPrint, Me.tbrExport})
        Me.barMain.Location = New System.Drawing.Point(0, 0)
        Me.barMain.Name = "barMain"
        Me.barMain.Size = New System.Drawing.Size(434, 46)
        Me.barMain.TabIndex = 5
        Me.barMain.Text = "ToolStrip1"
        Me.barMain.Visible = False
        '
        'tbrPrevious
        '
        Me.tbrPrevious.Enabled = False
        Me.tbrPrevious.Image = Global.Jallavik.Macchine.Core.Resources.Resources.buPreviouss24
        Me.tbrPrevious.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbrPrevious.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.tbrPrevious.MergeIndex = 0
        Me.tbrPrevious.Name = "tbrPrevious"
        Me.tbrPrevious.Size = New System.Drawing.Size(52, 43)
        Me.tbrPrevious.Text = "Indietro"
        Me.tbrPrevious.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tbrPrevious.ToolTipText = "Torna alla pagina precedente"
        '
        'tbrNext
        '
        Me.tbrNext.Enabled = False
        Me.tbrNext.Image = Global.Jallavik.Macchine.Core.Resources.Resources.buNexts24
        Me.tbrNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbrNext.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.tbrNext.MergeIndex = 1
        Me.tbrNext.Name = "tbrNext"
        Me.tbrNext.Size = New System.Drawing.Size(45, 43)
        Me.tbrNext.Text = "Avanti"
        Me.tbrNext.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tbrNext.ToolTipText = "Torna alla pagina successiva"
        '
        'sepMain000
        '
        Me.sepMain000.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.sepMain000.MergeIndex = 2
        Me.sepMain000.Name = "sepMain000"
        Me.sepMain000.Size = New System.Drawing.Size(6, 46)
        '
        'buHome
        '
        Me.buHome.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrHomes24
        Me.buHome.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buHome.MergeAction = System.Windows.Forms.MergeAction.Replace
        Me.buHome.Name = "buHome"
        Me.buHome.Size = New System.Drawing.Size(44, 43)
        Me.buHome.Text = "Home"
        Me.buHome.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.buHome.Visible = False
        '
        'sepMain001
        '
        Me.sepMain001.Name = "sepMain001"
        Me.sepMain001.Size = New System.Drawing.Size(6, 46)
        '
        'tbrProxySettings
        '
        Me.tbrProxySettings.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrProxySettings24
        Me.tbrProxySettings.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbrProxySettings.Name = "tbrProxySettings"
        Me.tbrProxySettings.Size = New System.Drawing.Size(40, 43)
        Me.tbrProxySettings.Text = "Proxy"
        Me.tbrProxySettings.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tbrProxySettings.ToolTipText = "Configurazione del proxy"
        '
        'tbrPrintPreview
        '
        Me.tbrPrintPreview.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrPrintPreviews24
        Me.tbrPrintPreview.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbrPrintPreview.Name = "tbrPrintPreview"
        Me.tbrPrintPreview.Size = New System.Drawing.Size(67, 43)
        Me.tbrPrintPreview.Text = "Anteprima"
        Me.tbrPrintPreview.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tbrPrintPreview.ToolTipText = "Mostra l'anteprima di stampa"
        Me.tbrPrintPreview.Visible = False
        '
        'tbrPrint
        '
        Me.tbrPrint.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrPrints24
        Me.tbrPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbrPrint.Name = "tbrPrint"
        Me.tbrPrint.Size = New System.Drawing.Size(51, 43)
        Me.tbrPrint.Text = "Stampa"
        Me.tbrPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tbrPrint.ToolTipText = "Esegue la stampa della pagina"
        Me.tbrPrint.Visible = False
        '
        'tbrExport
        '
        Me.tbrExport.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrExports24
        Me.tbrExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbrExport.Name = "tbrExport"
        Me.tbrExport.Size = New System.Drawing.Size(50, 43)
        Me.tbrExport.Text = "Esporta"
        Me.tbrExport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tbrExport.ToolTipText = "Esegue l'esportazione della pagina"
        Me.tbrExport.Visible = False
        '
        'barFile
        '
        Me.barFile.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuView, Me.mnuStrumenti})
        Me.barFile.Location = New System.Drawing.Point(0, 0)
        Me.barFile.Name = "barFile"
        Me.barFile.Size = New System.Drawing.Size(434, 24)
        Me.barFile.TabIndex = 6
        Me.barFile.Text = "MenuStrip1"
        Me.barFile.Visible = False
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileExport, Me.mnuFilePrint, Me.mnuFilePrintPreview})
        Me.mnuFile.MergeAction = System.Windows.Forms.MergeAction.MatchOnly
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        '
        'mnuFileExport
        '
        Me.mnuFileExport.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrExports16
        Me.mnuFileExport.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.mnuFileExport.MergeIndex = 6
        Me.mnuFileExport.Name = "mnuFileExport"
        Me.mnuFileExport.Size = New System.Drawing.Size(296, 22)
        Me.mnuFileExport.Text = "Esporta..."
        Me.mnuFileExport.Visible = False
        '
        'mnuFilePrint
        '
        Me.mnuFilePrint.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrPrints16
        Me.mnuFilePrint.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.mnuFilePrint.MergeIndex = 6
        Me.mnuFilePrint.Name = "mnuFilePrint"
        Me.mnuFilePrint.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.mnuFilePrint.Size = New System.Drawing.Size(296, 22)
        Me.mnuFilePrint.Text = "Stampa..."
        Me.mnuFilePrint.Visible = False
        '
        'mnuFilePrintPreview
        '
        Me.mnuFilePrintPreview.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrPrintPreviews16
        Me.mnuFilePrintPreview.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.mnuFilePrintPreview.MergeIndex = 6
        Me.mnuFilePrintPreview.Name = "mnuFilePrintPreview"
        Me.mnuFilePrintPreview.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
                    Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.mnuFilePrintPreview.Size = New System.Drawing.Size(296, 22)
        Me.mnuFilePrintPreview.Text = "Anteprima di stampa..."
        Me.mnuFilePrintPreview.Visible = False
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewPrevious, Me.mnuViewNext, Me.mnuViewHome})
        Me.mnuView.MergeAction = System.Windows.Forms.MergeAction.MatchOnly
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(69, 20)
        Me.mnuView.Text = "&Visualizza"
        '
        'mnuViewPrevious
        '
        Me.mnuViewPrevious.Enabled = False
        Me.mnuViewPrevious.Image = Global.Jallavik.Macchine.Core.Resources.Resources.buPreviouss16
        Me.mnuViewPrevious.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.mnuViewPrevious.MergeIndex = 8
        Me.mnuViewPrevious.Name = "mnuViewPrevious"
        Me.mnuViewPrevious.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Left), System.Windows.Forms.Keys)
        Me.mnuViewPrevious.Size = New System.Drawing.Size(227, 22)
        Me.mnuViewPrevious.Text = "Pagina &precedente"
        '
        'mnuViewNext
        '
        Me.mnuViewNext.Enabled = False
        Me.mnuViewNext.Image = Global.Jallavik.Macchine.Core.Resources.Resources.buNexts16
        Me.mnuViewNext.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.mnuViewNext.MergeIndex = 9
        Me.mnuViewNext.Name = "mnuViewNext"
        Me.mnuViewNext.Size = New System.Drawing.Size(227, 22)
        Me.mnuViewNext.Text = "Pagina &successiva"
        '
        'mnuViewHome
        '
        Me.mnuViewHome.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrHomes16
        Me.mnuViewHome.MergeAction = System.Windows.Forms.MergeAction.Replace
        Me.mnuViewHome.Name = "mnuViewHome"
        Me.mnuViewHome.Size = New System.Drawing.Size(227, 22)
        Me.mnuViewHome.Text = "&Home"
        Me.mnuViewHome.Visible = False
        '
        'mnuStrumenti
        '
        Me.mnuStrumenti.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolsProxy})
        Me.mnuStrumenti.MergeAction = System.Windows.Forms.MergeAction.MatchOnly
        Me.mnuStrumenti.Name = "mnuStrumenti"
        Me.mnuStrumenti.Size = New System.Drawing.Size(71, 20)
        Me.mnuStrumenti.Text = "&Strumenti"
        '
        'mnuToolsProxy
        '
        Me.mnuToolsProxy.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrProxySettings16
        Me.mnuToolsProxy.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.mnuToolsProxy.MergeIndex = 8
        Me.mnuToolsProxy.Name = "mnuToolsProxy"
        Me.mnuToolsProxy.Size = New System.Drawing.Size(196, 22)
        Me.mnuToolsProxy.Text = "Configurazione pro&xy..."
        '
        'barStatus
        '
        Me.barStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.panProgress})
        Me.barStatus.Location = New System.Drawing.Point(0, 386)
        Me.barStatus.Name = "barStatus"
        Me.barStatus.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.barStatus.Size = New System.Drawing.Size(434, 25)
        Me.barStatus.TabIndex = 8
        Me.barStatus.Visible = False
        '
        'panProgress
        '
        Me.panProgress.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.panProgress.MergeIndex = 1
        Me.panProgress.Name = "panProgress"
        Me.panProgress.Size = New System.Drawing.Size(100, 19)
        Me.panProgress.Step = 1
        Me.panProgress.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.panProgress.Visible = False
        '
        'frmNavajoBrowser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(434, 411)
        Me.Controls.Add(Me.barStatus)
        Me.Controls.Add(Me.barMain)
        Me.Controls.Add(Me.barFile)
        Me.Controls.Add(Me.webView)
        Me.DockAreas = CType((((((Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.Float Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockLeft) _
                    Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockRight) _
                    Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockTop) _
                    Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockBottom) _
                    Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.Document), Jallavik.Framework.UI.DockingSuite.Docking.DockAreas)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmNavajoBrowser"
        Me.ShowHint = Jallavik.Framework.UI.DockingSuite.Docking.DockState.Unknown
        Me.Text = "Browser"
        Me.barMain.ResumeLayout(False)
        Me.barMain.PerformLayout()
        Me.barFile.ResumeLayout(False)
        Me.barFile.PerformLayout()
        Me.barStatus.ResumeLayout(False)
        Me.barStatus.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents webView As WebBrowserStandIn.WebBrowser
    Protected WithEvents barMain As System.Windows.Forms.ToolStrip
    Protected WithEvents sepMain001 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbrProxySettings As System.Windows.Forms.ToolStripButton
    Protected WithEvents tbrPrintPreview As System.Windows.Forms.ToolStripButton
    Protected WithEvents tbrPrint As System.Windows.Forms.ToolStripButton
    Protected WithEvents tbrExport As System.Windows.Forms.ToolStripButton
    Protected WithEvents barFile As System.Windows.Forms.MenuStrip
    Protected WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents mnuFileExport As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents mnuFilePrint As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents mnuFilePrintPreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStrumenti As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolsProxy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tbrPrevious As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbrNext As System.Windows.Forms.ToolStripButton
    Protected WithEvents sepMain000 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents buHome As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewPrevious As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewNext As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewHome As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents barStatus As System.Windows.Forms.StatusStrip
    Friend WithEvents panProgress As System.Windows.Forms.ToolStripProgressBar
End Class
