Namespace UI.Trees
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucProcessoMarcatura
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

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form.
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.barStruttura = New Jallavik.Macchine.Forms.UI.Bars.barGenericTreeStructureEditToolStrip()
        Me.tvStruttura = New Aga.Controls.Tree.TreeViewAdv()
        Me.colFirst = New Aga.Controls.Tree.TreeColumn()
        Me.colSecond = New Aga.Controls.Tree.TreeColumn()
        Me.colCheck = New Jallavik.Macchine.Core.UI.Tree.NodeControls.NodeEnableDisableCheckBox()
        Me.colStateIco = New Jallavik.Macchine.Core.UI.Tree.NodeControls.NodeStateIconAdv()
        Me.colText = New Aga.Controls.Tree.NodeControls.NodeTextBox()
        Me.colMoreData = New Aga.Controls.Tree.NodeControls.NodeTextBox()
        Me.SuspendLayout()
        '
        'barStruttura
        '
        Me.barStruttura.AddMenuLayout = Nothing
        Me.barStruttura.Location = New System.Drawing.Point(0, 0)
        Me.barStruttura.Name = "barStruttura"
        Me.barStruttura.Size = New System.Drawing.Size(400, 25)
        Me.barStruttura.TabIndex = 0
        Me.barStruttura.Text = "ToolStrip1"
        Me.barStruttura.ToolMenuLayout = Nothing
        Me.barStruttura.Visible = False
        '
        'tvStruttura
        '
        Me.tvStruttura.BackColor = System.Drawing.SystemColors.Window
        Me.tvStruttura.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvStruttura.Columns.Add(Me.colFirst)
        Me.tvStruttura.Columns.Add(Me.colSecond)
        Me.tvStruttura.DefaultToolTipProvider = Nothing
        Me.tvStruttura.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvStruttura.DragDropMarkColor = System.Drawing.Color.Black
        Me.tvStruttura.LineColor = System.Drawing.SystemColors.ControlDark
        Me.tvStruttura.LoadOnDemand = True
        Me.tvStruttura.Location = New System.Drawing.Point(0, 0)
        Me.tvStruttura.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.tvStruttura.Model = Nothing
        Me.tvStruttura.Name = "tvStruttura"
        Me.tvStruttura.NodeControls.Add(Me.colCheck)
        Me.tvStruttura.NodeControls.Add(Me.colStateIco)
        Me.tvStruttura.NodeControls.Add(Me.colText)
        Me.tvStruttura.NodeControls.Add(Me.colMoreData)
        Me.tvStruttura.RowHeight = 20
        Me.tvStruttura.SelectedNode = Nothing
        Me.tvStruttura.ShowNodeToolTips = True
        Me.tvStruttura.Size = New System.Drawing.Size(400, 300)
        Me.tvStruttura.TabIndex = 1
        Me.tvStruttura.UseColumns = True
        '
        'colFirst
        '
        Me.colFirst.Header = "Documento"
        Me.colFirst.MinColumnWidth = 280
        Me.colFirst.SortOrder = System.Windows.Forms.SortOrder.None
        Me.colFirst.TooltipText = Nothing
        Me.colFirst.Width = 280
        '
        'colSecond
        '
        Me.colSecond.Header = "Descrizione"
        Me.colSecond.MinColumnWidth = 100
        Me.colSecond.SortOrder = System.Windows.Forms.SortOrder.None
        Me.colSecond.TooltipText = Nothing
        Me.colSecond.Width = 100
        '
        'colCheck
        '
        Me.colCheck.DataPropertyName = "Check"
        Me.colCheck.LeftMargin = 0
        Me.colCheck.ParentColumn = Me.colFirst
        '
        'colStateIco
        '
        Me.colStateIco.DataPropertyName = "IconState"
        Me.colStateIco.ImageList = Nothing
        Me.colStateIco.LeftMargin = 1
        Me.colStateIco.ParentColumn = Me.colFirst
        Me.colStateIco.ScaleMode = Aga.Controls.Tree.ImageScaleMode.Clip
        '
        'colText
        '
        Me.colText.DataPropertyName = "Text"
        Me.colText.IncrementalSearchEnabled = True
        Me.colText.LeftMargin = 1
        Me.colText.ParentColumn = Me.colFirst
        Me.colText.Trimming = System.Drawing.StringTrimming.EllipsisCharacter
        Me.colText.TrimMultiLine = True
        '
        'colMoreData
        '
        Me.colMoreData.DataPropertyName = "MoreData"
        Me.colMoreData.IncrementalSearchEnabled = True
        Me.colMoreData.LeftMargin = 1
        Me.colMoreData.ParentColumn = Me.colSecond
        Me.colMoreData.Trimming = System.Drawing.StringTrimming.EllipsisCharacter
        Me.colMoreData.TrimMultiLine = True
        Me.colMoreData.VerticalAlign = Aga.Controls.Tree.VerticalAlignment.Top
        '
        'ucProcessoMarcatura
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tvStruttura)
        Me.Controls.Add(Me.barStruttura)
        Me.Name = "ucProcessoMarcatura"
        Me.Size = New System.Drawing.Size(400, 300)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents barStruttura As Jallavik.Macchine.Forms.UI.Bars.barGenericTreeStructureEditToolStrip
    Friend WithEvents tvStruttura As Aga.Controls.Tree.TreeViewAdv
    Friend WithEvents colFirst As Aga.Controls.Tree.TreeColumn
    Friend WithEvents colSecond As Aga.Controls.Tree.TreeColumn
    Friend WithEvents colCheck As Jallavik.Macchine.Core.UI.Tree.NodeControls.NodeEnableDisableCheckBox
    Friend WithEvents colStateIco As Jallavik.Macchine.Core.UI.Tree.NodeControls.NodeStateIconAdv
    Friend WithEvents colText As Aga.Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents colMoreData As Aga.Controls.Tree.NodeControls.NodeTextBox

End Class
End Namespace
