<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmToolARCampoEditing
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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmToolARCampoEditing))
        Me.barMain = New System.Windows.Forms.ToolStrip
        Me.buNavPrevious = New System.Windows.Forms.ToolStripButton
        Me.labCI = New System.Windows.Forms.ToolStripLabel
        Me.buNavNext = New System.Windows.Forms.ToolStripButton
        Me.hlpProv = New System.Windows.Forms.HelpProvider
        Me.barMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'barMain
        '
        Me.barMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buNavPrevious, Me.labCI, Me.buNavNext})
        Me.barMain.Location = New System.Drawing.Point(0, 0)
        Me.barMain.Name = "barMain"
        Me.barMain.Size = New System.Drawing.Size(384, 25)
        Me.barMain.TabIndex = 0
        Me.barMain.Text = "ToolStrip1"
        '
        'buNavPrevious
        '
        Me.buNavPrevious.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buNavPrevious.Image = My.Resources.Resources.buPreviouss16
        Me.buNavPrevious.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buNavPrevious.Name = "buNavPrevious"
        Me.buNavPrevious.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.buNavPrevious.Size = New System.Drawing.Size(23, 22)
        Me.buNavPrevious.Text = "Precedente"
        Me.buNavPrevious.ToolTipText = "Visualizza l'analisi precedente"
        '
        'labCI
        '
        Me.labCI.Name = "labCI"
        Me.labCI.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.labCI.Size = New System.Drawing.Size(45, 22)
        Me.labCI.Text = "Analisi:"
        '
        'buNavNext
        '
        Me.buNavNext.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.buNavNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buNavNext.Image = My.Resources.Resources.buNexts16
        Me.buNavNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buNavNext.Name = "buNavNext"
        Me.buNavNext.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.buNavNext.Size = New System.Drawing.Size(23, 22)
        Me.buNavNext.Text = "Successivo"
        Me.buNavNext.ToolTipText = "Visualizza l'analisi successiva"
        '
        'frmToolARCampoEditing
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 361)
        Me.Controls.Add(Me.barMain)
        Me.DockAreas = CType(((((Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.Float Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockLeft) _
                    Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockRight) _
                    Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockTop) _
                    Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockBottom), Jallavik.Framework.UI.DockingSuite.Docking.DockAreas)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmToolARCampoEditing"
        Me.ShowHint = Jallavik.Framework.UI.DockingSuite.Docking.DockState.Unknown
        Me.Text = "frmToolARCampoEditing"
        Me.barMain.ResumeLayout(False)
        Me.barMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents barMain As System.Windows.Forms.ToolStrip
    Friend WithEvents buNavPrevious As System.Windows.Forms.ToolStripButton
    Friend WithEvents labCI As System.Windows.Forms.ToolStripLabel
    Friend WithEvents buNavNext As System.Windows.Forms.ToolStripButton
    Public WithEvents hlpProv As System.Windows.Forms.HelpProvider
End Class
