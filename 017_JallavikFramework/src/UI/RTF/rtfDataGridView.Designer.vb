Namespace Jallavik.Framework.UI.RTF
Partial Class rtfDataGridView

    'Override di Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form.
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim cellStyleDefault As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim cellStyleRowHeader As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rtfDataGridView
        '
        Me.AllowUserToAddRows = False
        Me.AllowUserToDeleteRows = False
        Me.AllowUserToResizeColumns = False
        Me.BackgroundColor = System.Drawing.SystemColors.Window
        Me.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.ColumnHeadersVisible = False
        cellStyleDefault.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        cellStyleDefault.BackColor = System.Drawing.SystemColors.Window
        cellStyleDefault.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cellStyleDefault.ForeColor = System.Drawing.SystemColors.ControlText
        cellStyleDefault.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        cellStyleDefault.SelectionForeColor = System.Drawing.SystemColors.ControlText
        cellStyleDefault.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DefaultCellStyle = cellStyleDefault
        Me.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.EnableHeadersVisualStyles = False
        Me.GridColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Location = New System.Drawing.Point(0, 0)
        Me.MultiSelect = False
        Me.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        cellStyleRowHeader.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        cellStyleRowHeader.BackColor = System.Drawing.SystemColors.Window
        cellStyleRowHeader.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cellStyleRowHeader.ForeColor = System.Drawing.SystemColors.WindowText
        cellStyleRowHeader.SelectionBackColor = System.Drawing.SystemColors.Highlight
        cellStyleRowHeader.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        cellStyleRowHeader.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.RowHeadersDefaultCellStyle = cellStyleRowHeader
        Me.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.RowHeadersWidth = 16
        Me.RowTemplate.HeaderCell = CType(New Jallavik.Framework.UI.RTF.DataGridViewGeneralRowHeaderCell(), System.Windows.Forms.DataGridViewRowHeaderCell)
        Me.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.ShowCellErrors = False
        Me.ShowCellToolTips = False
        Me.Size = New System.Drawing.Size(615, 325)
        Me.TabIndex = 0
        Me.TopLeftHeaderCell = CType(New Jallavik.Framework.UI.RTF.DataGridViewGeneralHeaderCell(), System.Windows.Forms.DataGridViewHeaderCell)
        Me.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "rtfDataGridView"
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

End Namespace
