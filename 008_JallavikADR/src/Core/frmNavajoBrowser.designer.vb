Namespace Core
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNavajoBrowser
    Inherits Jallavik.Framework.UI.DockingSuite.Docking.DockContent

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNavajoBrowser))
        Me.webView = New WebBrowserStandIn.WebBrowser
        Me.barMain = New System.Windows.Forms.ToolStrip
        Me.barFile = New System.Windows.Forms.MenuStrip
        Me.barStatus = New System.Windows.Forms.StatusStrip
        Me.panProgress = New System.Windows.Forms.ToolStripProgressBar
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
        Me.barMain.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.barMain.Location = New System.Drawing.Point(0, 0)
        Me.barMain.Name = "barMain"
        Me.barMain.Size = New System.Drawing.Size(434, 28)
        Me.barMain.TabIndex = 5
        Me.barMain.Text = "ToolStrip1"
        Me.barMain.Visible = False
        '
        'barFile
        '
        Me.barFile.Location = New System.Drawing.Point(0, 0)
        Me.barFile.Name = "barFile"
        Me.barFile.Size = New System.Drawing.Size(434, 32)
        Me.barFile.TabIndex = 6
        Me.barFile.Text = "MenuStrip1"
        Me.barFile.Visible = False
        '
        'barStatus
        '
        Me.barStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.panProgress})
        Me.barStatus.Location = New System.Drawing.Point(0, 383)
        Me.barStatus.Name = "barStatus"
        Me.barStatus.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.barStatus.Size = New System.Drawing.Size(434, 28)
        Me.barStatus.TabIndex = 8
        Me.barStatus.Visible = False
        '
        'panProgress
        '
        Me.panProgress.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.panProgress.MergeIndex = 1
        Me.panProgress.Name = "panProgress"
        Me.panProgress.Size = New System.Drawing.Size(100, 22)
        Me.panProgress.Step = 1
        Me.panProgress.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.panProgress.Visible = False
        '
        'frmNavajoBrowser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(10.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(434, 411)
        Me.Controls.Add(Me.barStatus)
        Me.Controls.Add(Me.barFile)
        Me.Controls.Add(Me.barMain)
        Me.Controls.Add(Me.webView)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmNavajoBrowser"
        Me.Text = "Browser"
        Me.barStatus.ResumeLayout(False)
        Me.barStatus.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents webView As WebBrowserStandIn.WebBrowser
    Protected WithEvents barMain As System.Windows.Forms.ToolStrip
    Protected WithEvents barFile As System.Windows.Forms.MenuStrip
    Friend WithEvents barStatus As System.Windows.Forms.StatusStrip
    Friend WithEvents panProgress As System.Windows.Forms.ToolStripProgressBar
End Class
End Namespace
