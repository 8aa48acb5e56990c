Namespace UI.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucRisorsaAllegataDettagliEditor
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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
        Me.picPreview = New System.Windows.Forms.PictureBox()
        Me.labPreviewCustom = New System.Windows.Forms.LinkLabel()
        Me.labPreviewDefault = New System.Windows.Forms.LinkLabel()
        Me.panGrid = New System.Windows.Forms.Panel()
        Me.panPreview = New System.Windows.Forms.Panel()
        CType(Me.picPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panPreview.SuspendLayout()
        Me.SuspendLayout()
        '
        'picPreview
        '
        Me.picPreview.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picPreview.Dock = System.Windows.Forms.DockStyle.Top
        Me.picPreview.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.picPreview.Location = New System.Drawing.Point(0, 0)
        Me.picPreview.Margin = New System.Windows.Forms.Padding(0)
        Me.picPreview.MaximumSize = New System.Drawing.Size(128, 128)
        Me.picPreview.MinimumSize = New System.Drawing.Size(128, 128)
        Me.picPreview.Name = "picPreview"
        Me.picPreview.Size = New System.Drawing.Size(128, 128)
        Me.picPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picPreview.TabIndex = 1
        Me.picPreview.TabStop = False
        '
        'labPreviewCustom
        '
        Me.labPreviewCustom.AutoSize = True
        Me.labPreviewCustom.Dock = System.Windows.Forms.DockStyle.Top
        Me.labPreviewCustom.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labPreviewCustom.Location = New System.Drawing.Point(0, 141)
        Me.labPreviewCustom.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.labPreviewCustom.Name = "labPreviewCustom"
        Me.labPreviewCustom.Size = New System.Drawing.Size(102, 13)
        Me.labPreviewCustom.TabIndex = 17
        Me.labPreviewCustom.TabStop = True
        Me.labPreviewCustom.Text = "Imposta anteprima..."
        '
        'labPreviewDefault
        '
        Me.labPreviewDefault.AutoSize = True
        Me.labPreviewDefault.Dock = System.Windows.Forms.DockStyle.Top
        Me.labPreviewDefault.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labPreviewDefault.Location = New System.Drawing.Point(0, 128)
        Me.labPreviewDefault.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.labPreviewDefault.Name = "labPreviewDefault"
        Me.labPreviewDefault.Size = New System.Drawing.Size(109, 13)
        Me.labPreviewDefault.TabIndex = 18
        Me.labPreviewDefault.TabStop = True
        Me.labPreviewDefault.Text = "Anteprima automatica"
        '
        'panGrid
        '
        Me.panGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panGrid.Location = New System.Drawing.Point(128, 0)
        Me.panGrid.Name = "panGrid"
        Me.panGrid.Size = New System.Drawing.Size(474, 180)
        Me.panGrid.TabIndex = 19
        '
        'panPreview
        '
        Me.panPreview.Controls.Add(Me.labPreviewCustom)
        Me.panPreview.Controls.Add(Me.labPreviewDefault)
        Me.panPreview.Controls.Add(Me.picPreview)
        Me.panPreview.Dock = System.Windows.Forms.DockStyle.Left
        Me.panPreview.Location = New System.Drawing.Point(0, 0)
        Me.panPreview.Margin = New System.Windows.Forms.Padding(0)
        Me.panPreview.MaximumSize = New System.Drawing.Size(130, 0)
        Me.panPreview.MinimumSize = New System.Drawing.Size(128, 0)
        Me.panPreview.Name = "panPreview"
        Me.panPreview.Size = New System.Drawing.Size(128, 180)
        Me.panPreview.TabIndex = 20
        '
        'ucRisorsaAllegataDettagliEditor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.panGrid)
        Me.Controls.Add(Me.panPreview)
        Me.Name = "ucRisorsaAllegataDettagliEditor"
        Me.Size = New System.Drawing.Size(602, 180)
        CType(Me.picPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panPreview.ResumeLayout(False)
        Me.panPreview.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents picPreview As System.Windows.Forms.PictureBox
    Friend WithEvents labPreviewCustom As System.Windows.Forms.LinkLabel
    Friend WithEvents labPreviewDefault As System.Windows.Forms.LinkLabel
    Friend WithEvents panGrid As System.Windows.Forms.Panel
    Friend WithEvents panPreview As System.Windows.Forms.Panel

End Class
End Namespace
