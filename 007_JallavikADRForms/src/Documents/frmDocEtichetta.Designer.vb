Namespace Documents
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocEtichetta
    Inherits Jallavik.Framework.UI.FormManager.Forms.frmDoc

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso Not components Is Nothing Then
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.grdEtichetta = New System.Windows.Forms.DataGridView
        Me.colCI = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colImmagine = New System.Windows.Forms.DataGridViewImageColumn
        Me.colDS = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.uHeaderPage = New Jallavik.Framework.UI.ucHeaderPanel
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdEtichetta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdEtichetta
        '
        Me.grdEtichetta.AllowUserToAddRows = False
        Me.grdEtichetta.AllowUserToDeleteRows = False
        Me.grdEtichetta.AllowUserToResizeColumns = False
        Me.grdEtichetta.AllowUserToResizeRows = False
        Me.grdEtichetta.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdEtichetta.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdEtichetta.ColumnHeadersVisible = False
        Me.grdEtichetta.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCI, Me.colImmagine, Me.colDS})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.Padding = New System.Windows.Forms.Padding(5)
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdEtichetta.DefaultCellStyle = DataGridViewCellStyle1
        Me.grdEtichetta.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdEtichetta.GridColor = System.Drawing.SystemColors.Control
        Me.grdEtichetta.Location = New System.Drawing.Point(0, 97)
        Me.grdEtichetta.Margin = New System.Windows.Forms.Padding(0)
        Me.grdEtichetta.Name = "grdEtichetta"
        Me.grdEtichetta.ReadOnly = True
        Me.grdEtichetta.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.grdEtichetta.RowHeadersVisible = False
        Me.grdEtichetta.RowTemplate.Height = 145
        Me.grdEtichetta.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdEtichetta.Size = New System.Drawing.Size(936, 593)
        Me.grdEtichetta.TabIndex = 6
        '
        'colCI
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colCI.DefaultCellStyle = DataGridViewCellStyle2
        Me.colCI.HeaderText = "Codice"
        Me.colCI.MinimumWidth = 70
        Me.colCI.Name = "colCI"
        Me.colCI.ReadOnly = True
        Me.colCI.Width = 70
        '
        'colImmagine
        '
        Me.colImmagine.HeaderText = "Etichetta"
        Me.colImmagine.MinimumWidth = 150
        Me.colImmagine.Name = "colImmagine"
        Me.colImmagine.ReadOnly = True
        Me.colImmagine.Width = 150
        '
        'colDS
        '
        Me.colDS.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colDS.DefaultCellStyle = DataGridViewCellStyle3
        Me.colDS.HeaderText = "Descrizione"
        Me.colDS.MinimumWidth = 100
        Me.colDS.Name = "colDS"
        Me.colDS.ReadOnly = True
        '
        'uHeaderPage
        '
        Me.uHeaderPage.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.uHeaderPage.BorderStyle = Jallavik.Framework.UI.BorderStyles.Flat
        Me.uHeaderPage.CaptionBeginColor = System.Drawing.SystemColors.InactiveCaption
        Me.uHeaderPage.CaptionEndColor = System.Drawing.SystemColors.ActiveCaption
        Me.uHeaderPage.CaptionFont = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.uHeaderPage.CaptionGradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.uHeaderPage.CaptionHeight = 46
        Me.uHeaderPage.CaptionPosition = Jallavik.Framework.UI.CaptionPositions.Left
        Me.uHeaderPage.CaptionText = "ucHeaderPanel"
        Me.uHeaderPage.CaptionVisible = True
        Me.uHeaderPage.Dock = System.Windows.Forms.DockStyle.Top
        Me.uHeaderPage.GradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.uHeaderPage.GradientEnd = System.Drawing.SystemColors.Window
        Me.uHeaderPage.GradientStart = System.Drawing.SystemColors.Window
        Me.uHeaderPage.Location = New System.Drawing.Point(0, 49)
        Me.uHeaderPage.Name = "uHeaderPage"
        Me.uHeaderPage.PanelIcon = Nothing
        Me.uHeaderPage.PanelIconImageList = Nothing
        Me.uHeaderPage.PanelIconIndex = 0
        Me.uHeaderPage.PanelIconVisible = True
        Me.uHeaderPage.Size = New System.Drawing.Size(936, 48)
        Me.uHeaderPage.TabIndex = 8
        Me.uHeaderPage.TextAntialias = True
        '
        'frmDocEtichetta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 21.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(936, 712)
        Me.Controls.Add(Me.grdEtichetta)
        Me.Controls.Add(Me.uHeaderPage)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "frmDocEtichetta"
        Me.hlpProv.SetShowHelp(Me, True)
        Me.Text = "frmDocEtichetta"
        Me.Controls.SetChildIndex(Me.uHeaderPage, 0)
        Me.Controls.SetChildIndex(Me.grdEtichetta, 0)
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdEtichetta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grdEtichetta As System.Windows.Forms.DataGridView
    Friend WithEvents colCI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colImmagine As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colDS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents uHeaderPage As Jallavik.Framework.UI.ucHeaderPanel

End Class
End Namespace
