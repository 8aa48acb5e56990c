<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocVRSCX
    Inherits Jallavik.Macchine.Core.WinManager.Forms.frmDoc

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDocVRSCX))
        Me.panMain = New System.Windows.Forms.SplitContainer
        Me.colFirst = New Aga.Controls.Tree.TreeColumn
        Me.colSecond = New Aga.Controls.Tree.TreeColumn
        Me.colStateIco = New Jallavik.Macchine.Core.UI.Tree.NodeControls.NodeStateIconAdv
        Me.colText = New Aga.Controls.Tree.NodeControls.NodeTextBox
        Me.colMoreData = New Aga.Controls.Tree.NodeControls.NodeTextBox
        Me.colExp = New Aga.Controls.Tree.NodeControls.ExpandingIcon
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmDoc
        '
        resources.ApplyResources(Me.hlpProv, "hlpProv")
        '
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.panMain.Name = "panMain"
        Me.hlpProv.SetShowHelp(Me.panMain.Panel1, CType(resources.GetObject("panMain.Panel1.ShowHelp"), Boolean))
        Me.hlpProv.SetShowHelp(Me.panMain, CType(resources.GetObject("panMain.ShowHelp"), Boolean))
        '
        'colFirst
        '
        resources.ApplyResources(Me.colFirst, "colFirst")
        Me.colFirst.MinColumnWidth = 180
        Me.colFirst.SortOrder = System.Windows.Forms.SortOrder.None
        '
        'colSecond
        '
        resources.ApplyResources(Me.colSecond, "colSecond")
        Me.colSecond.SortOrder = System.Windows.Forms.SortOrder.None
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
        Me.colText.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colText.IncrementalSearchEnabled = True
        Me.colText.LeftMargin = 1
        Me.colText.ParentColumn = Me.colFirst
        Me.colText.Trimming = System.Drawing.StringTrimming.EllipsisCharacter
        Me.colText.TrimMultiLine = True
        '
        'colMoreData
        '
        Me.colMoreData.DataPropertyName = "MoreData"
        Me.colMoreData.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colMoreData.IncrementalSearchEnabled = True
        Me.colMoreData.LeftMargin = 1
        Me.colMoreData.ParentColumn = Me.colSecond
        Me.colMoreData.Trimming = System.Drawing.StringTrimming.EllipsisCharacter
        Me.colMoreData.VerticalAlign = Aga.Controls.Tree.VerticalAlignment.Top
        '
        'colExp
        '
        Me.colExp.LeftMargin = 0
        Me.colExp.ParentColumn = Nothing
        '
        'frmDocVRSCX
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panMain)
        Me.DockAreas = CType((((((Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.Float Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockLeft) _
                    Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockRight) _
                    Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockTop) _
                    Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockBottom) _
                    Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.Document), Jallavik.Framework.UI.DockingSuite.Docking.DockAreas)
        Me.EnableControls = False
        Me.Name = "frmDocVRSCX"
        Me.hlpProv.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.ShowHint = Jallavik.Framework.UI.DockingSuite.Docking.DockState.Unknown
        Me.Controls.SetChildIndex(Me.panMain, 0)
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents panMain As System.Windows.Forms.SplitContainer
    Friend WithEvents colFirst As Aga.Controls.Tree.TreeColumn
    Friend WithEvents colSecond As Aga.Controls.Tree.TreeColumn
    Friend WithEvents colStateIco As Jallavik.Macchine.Core.UI.Tree.NodeControls.NodeStateIconAdv
    Friend WithEvents colText As Aga.Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents colMoreData As Aga.Controls.Tree.NodeControls.NodeTextBox
    Friend WithEvents colExp As Aga.Controls.Tree.NodeControls.ExpandingIcon

End Class
