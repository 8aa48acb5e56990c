Namespace UI.Trees
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucBaseDocFTVRTreeView
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucBaseDocFTVRTreeView))
        Me.tvStruttura = New Aga.Controls.Tree.TreeViewAdv()
        Me.colFirst = New Aga.Controls.Tree.TreeColumn()
        Me.colSecond = New Aga.Controls.Tree.TreeColumn()
        Me.colCheck = New Jallavik.Macchine.Core.UI.Tree.NodeControls.NodeEnableDisableCheckBox()
        Me.colStateIco = New Jallavik.Macchine.Core.UI.Tree.NodeControls.NodeStateIconAdv()
        Me.colText = New Jallavik.Macchine.Core.UI.Tree.NodeControls.NodeMaskedTextBox()
        Me.colMoreData = New Jallavik.Macchine.Core.UI.Tree.NodeControls.NodeLinkLabel()
        Me.SuspendLayout()
        '
        'tvStruttura
        '
        Me.tvStruttura.BackColor = System.Drawing.SystemColors.Window
        Me.tvStruttura.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tvStruttura.Columns.Add(Me.colFirst)
        Me.tvStruttura.Columns.Add(Me.colSecond)
        Me.tvStruttura.DefaultToolTipProvider = Nothing
        resources.ApplyResources(Me.tvStruttura, "tvStruttura")
        Me.tvStruttura.DragDropMarkColor = System.Drawing.Color.Black
        Me.tvStruttura.LineColor = System.Drawing.SystemColors.ControlDark
        Me.tvStruttura.LoadOnDemand = True
        Me.tvStruttura.Model = Nothing
        Me.tvStruttura.Name = "tvStruttura"
        Me.tvStruttura.NodeControls.Add(Me.colCheck)
        Me.tvStruttura.NodeControls.Add(Me.colStateIco)
        Me.tvStruttura.NodeControls.Add(Me.colText)
        Me.tvStruttura.NodeControls.Add(Me.colMoreData)
        Me.tvStruttura.RowHeight = 20
        Me.tvStruttura.SelectedNode = Nothing
        Me.tvStruttura.ShowNodeToolTips = True
        Me.tvStruttura.UseColumns = True
        '
        'colFirst
        '
        resources.ApplyResources(Me.colFirst, "colFirst")
        Me.colFirst.MinColumnWidth = 100
        Me.colFirst.SortOrder = System.Windows.Forms.SortOrder.None
        '
        'colSecond
        '
        resources.ApplyResources(Me.colSecond, "colSecond")
        Me.colSecond.MinColumnWidth = 100
        Me.colSecond.SortOrder = System.Windows.Forms.SortOrder.None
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
        'ucDocVR2SchedaTreeView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tvStruttura)
        Me.Name = "ucDocVR2SchedaTreeView"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tvStruttura As Aga.Controls.Tree.TreeViewAdv
    Friend WithEvents colFirst As Aga.Controls.Tree.TreeColumn
    Friend WithEvents colSecond As Aga.Controls.Tree.TreeColumn
    Friend WithEvents colCheck As Jallavik.Macchine.Core.UI.Tree.NodeControls.NodeEnableDisableCheckBox
    Friend WithEvents colStateIco As Jallavik.Macchine.Core.UI.Tree.NodeControls.NodeStateIconAdv
    Friend WithEvents colText As Jallavik.Macchine.Core.UI.Tree.NodeControls.NodeMaskedTextBox
    Friend WithEvents colMoreData As Jallavik.Macchine.Core.UI.Tree.NodeControls.NodeLinkLabel
End Class
End Namespace
