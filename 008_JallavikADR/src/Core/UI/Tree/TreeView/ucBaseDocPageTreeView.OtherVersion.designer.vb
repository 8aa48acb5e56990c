Namespace Core.UI.Tree.TreeView
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
 Partial Class ucBaseDocPageTreeView(Of TEntityBase As {Jallavik.Framework.Data.Entities.EntityBase,
                                                  Entities.Main.Interfaces.IDocumentEntity})
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()>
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

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.tvStruttura = New Aga.Controls.Tree.TreeViewAdv()
        Me.colFirst = New Aga.Controls.Tree.TreeColumn()
        Me.colSecond = New Aga.Controls.Tree.TreeColumn()
        Me.ncIconIndex = New Jallavik.ADR.Core.UI.Tree.NodeControls.NodeStateIconAdv()
        Me.ncText = New Jallavik.ADR.Core.UI.Tree.NodeControls.NodeRegularTextBox()
        Me.ncMoreData = New Aga.Controls.Tree.NodeControls.NodeTextBox()
        Me.ncExpanding = New Aga.Controls.Tree.NodeControls.ExpandingIcon()
        Me.SuspendLayout()
        '
        'tvStruttura
        '
        Me.tvStruttura.BackColor = System.Drawing.SystemColors.Window
        Me.tvStruttura.BackColor2 = System.Drawing.SystemColors.Window
        Me.tvStruttura.BackgroundPaintMode = Aga.Controls.Tree.BackgroundPaintMode.NoBackground
        Me.tvStruttura.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvStruttura.Columns.Add(Me.colFirst)
        Me.tvStruttura.Columns.Add(Me.colSecond)
        Me.tvStruttura.DefaultToolTipProvider = Nothing
        Me.tvStruttura.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvStruttura.DragDropMarkColor = System.Drawing.Color.Black
        Me.tvStruttura.GridLineStyle = CType((Aga.Controls.Tree.GridLineStyle.Horizontal Or Aga.Controls.Tree.GridLineStyle.Vertical), Aga.Controls.Tree.GridLineStyle)
        Me.tvStruttura.HighlightColorActive = System.Drawing.SystemColors.Highlight
        Me.tvStruttura.HighlightColorInactive = System.Drawing.SystemColors.InactiveBorder
        Me.tvStruttura.Indent = 28
        Me.tvStruttura.LineColor = System.Drawing.SystemColors.ControlDark
        Me.tvStruttura.LoadOnDemand = True
        Me.tvStruttura.Location = New System.Drawing.Point(0, 0)
        Me.tvStruttura.Margin = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.tvStruttura.Model = Nothing
        Me.tvStruttura.Name = "tvStruttura"
        Me.tvStruttura.NodeControls.Add(Me.ncIconIndex)
        Me.tvStruttura.NodeControls.Add(Me.ncText)
        Me.tvStruttura.NodeControls.Add(Me.ncMoreData)
        Me.tvStruttura.NodeControls.Add(Me.ncExpanding)
        Me.tvStruttura.OnVisibleOverride = Nothing
        Me.tvStruttura.RowHeight = 32
        Me.tvStruttura.SelectedNode = Nothing
        Me.tvStruttura.ShowLines = False
        Me.tvStruttura.ShowNodeToolTips = True
        Me.tvStruttura.Size = New System.Drawing.Size(549, 555)
        Me.tvStruttura.TabIndex = 9
        Me.tvStruttura.UseColumns = True
        '
        'colFirst
        '
        Me.colFirst.Header = "Pagina"
        Me.colFirst.MinColumnWidth = 220
        Me.colFirst.SortOrder = System.Windows.Forms.SortOrder.None
        Me.colFirst.TooltipText = Nothing
        Me.colFirst.Width = 220
        '
        'colSecond
        '
        Me.colSecond.Header = "Dati"
        Me.colSecond.SortOrder = System.Windows.Forms.SortOrder.None
        Me.colSecond.TooltipText = Nothing
        '
        'ncIconIndex
        '
        Me.ncIconIndex.DataPropertyName = "IconIndex"
        Me.ncIconIndex.ImageList = Nothing
        Me.ncIconIndex.LeftMargin = 1
        Me.ncIconIndex.LocaleImageList = Nothing
        Me.ncIconIndex.ParentColumn = Me.colFirst
        Me.ncIconIndex.ScaleMode = Aga.Controls.Tree.ImageScaleMode.Clip
        '
        'ncText
        '
        Me.ncText.DataPropertyName = "Text"
        Me.ncText.IncrementalSearchEnabled = True
        Me.ncText.LeftMargin = 1
        Me.ncText.ParentColumn = Me.colFirst
        Me.ncText.Trimming = System.Drawing.StringTrimming.EllipsisCharacter
        Me.ncText.TrimMultiLine = True
        '
        'ncMoreData
        '
        Me.ncMoreData.DataPropertyName = "MoreData"
        Me.ncMoreData.IncrementalSearchEnabled = True
        Me.ncMoreData.LeftMargin = 1
        Me.ncMoreData.ParentColumn = Me.colSecond
        Me.ncMoreData.Trimming = System.Drawing.StringTrimming.EllipsisCharacter
        Me.ncMoreData.VerticalAlign = Aga.Controls.Tree.VerticalAlignment.Top
        '
        'ncExpanding
        '
        Me.ncExpanding.LeftMargin = 0
        Me.ncExpanding.ParentColumn = Nothing
        '
        'ucBaseDocPageTreeView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tvStruttura)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "ucBaseDocPageTreeView"
        Me.Size = New System.Drawing.Size(549, 555)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
