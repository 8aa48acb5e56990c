Namespace UI
Partial Class ucRequisitoToolStripItem
    Inherits System.Windows.Forms.ToolStripControlHost

    Private panMain As System.Windows.Forms.TableLayoutPanel
    Private labCodice As System.Windows.Forms.Label
    Private labTitolo As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private Sub InitializeComponent()
        Me.labCodice = New System.Windows.Forms.Label
        Me.labTitolo = New System.Windows.Forms.Label

        Me.panMain.SuspendLayout()

        '
        'panMain
        '
        Me.panMain.BackColor = System.Drawing.Color.Transparent
        Me.panMain.ColumnCount = 1
        Me.panMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panMain.Controls.Add(Me.labCodice, 0, 0)
        Me.panMain.Controls.Add(Me.labTitolo, 0, 1)
        Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMain.Location = New System.Drawing.Point(0, 0)
        Me.panMain.Name = "panMain"
        Me.panMain.RowCount = 2
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panMain.Size = New System.Drawing.Size(200, 47)
        Me.panMain.TabIndex = 0
        '
        'labCodice
        '
        Me.labCodice.AutoSize = True
        Me.labCodice.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labCodice.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labCodice.Location = New System.Drawing.Point(3, 0)
        Me.labCodice.Name = "labCodice"
        Me.labCodice.Size = New System.Drawing.Size(194, 13)
        Me.labCodice.TabIndex = 0
        Me.labCodice.Text = "Codice"
        Me.labCodice.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'labTitolo
        '
        Me.labTitolo.AutoEllipsis = True
        Me.labTitolo.AutoSize = True
        Me.labTitolo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labTitolo.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labTitolo.Location = New System.Drawing.Point(3, 13)
        Me.labTitolo.MaximumSize = New System.Drawing.Size(0, 34)
        Me.labTitolo.Name = "labTitolo"
        Me.labTitolo.Size = New System.Drawing.Size(194, 34)
        Me.labTitolo.TabIndex = 1
        Me.labTitolo.Text = "Titolo"
        Me.labTitolo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ucRequisitoToolStripItem
        '
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))

        Me.panMain.ResumeLayout(False)
        Me.panMain.PerformLayout()

    End Sub

End Class
End Namespace
