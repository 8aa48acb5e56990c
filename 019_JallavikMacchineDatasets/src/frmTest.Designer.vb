<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTest
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTest))
        Me.CemfuDataSet = New Jallavik.Macchine.Datasets.cemfuDataSet
        Me.DocFTMCDatoBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DocFTMCDatoTableAdapter = New Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters.docFTMCDatoTableAdapter
        Me.DocFTMCDatoBindingNavigator = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.BindingNavigatorAddNewItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorDeleteItem = New System.Windows.Forms.ToolStripButton
        Me.DocFTMCDatoBindingNavigatorSaveItem = New System.Windows.Forms.ToolStripButton
        Me.DocFTMCDatoDataGridView = New System.Windows.Forms.DataGridView
        CType(Me.CemfuDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DocFTMCDatoBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DocFTMCDatoBindingNavigator, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DocFTMCDatoBindingNavigator.SuspendLayout()
        CType(Me.DocFTMCDatoDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CemfuDataSet
        '
        Me.CemfuDataSet.DataSetName = "cemfuDataSet"
        Me.CemfuDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'DocFTMCDatoBindingSource
        '
        Me.DocFTMCDatoBindingSource.DataSource = Me.CemfuDataSet
        Me.DocFTMCDatoBindingSource.Position = 0
        '
        'DocFTMCDatoTableAdapter
        '
        Me.DocFTMCDatoTableAdapter.ClearBeforeFill = True
        '
        'DocFTMCDatoBindingNavigator
        '
        Me.DocFTMCDatoBindingNavigator.AddNewItem = Me.BindingNavigatorAddNewItem
        Me.DocFTMCDatoBindingNavigator.BindingSource = Me.DocFTMCDatoBindingSource
        Me.DocFTMCDatoBindingNavigator.CountItem = Me.BindingNavigatorCountItem
        Me.DocFTMCDatoBindingNavigator.DeleteItem = Me.BindingNavigatorDeleteItem
        Me.DocFTMCDatoBindingNavigator.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2, Me.BindingNavigatorAddNewItem, Me.BindingNavigatorDeleteItem, Me.DocFTMCDatoBindingNavigatorSaveItem})
        Me.DocFTMCDatoBindingNavigator.Location = New System.Drawing.Point(0, 0)
        Me.DocFTMCDatoBindingNavigator.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.DocFTMCDatoBindingNavigator.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.DocFTMCDatoBindingNavigator.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.DocFTMCDatoBindingNavigator.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.DocFTMCDatoBindingNavigator.Name = "DocFTMCDatoBindingNavigator"
        Me.DocFTMCDatoBindingNavigator.PositionItem = Me.BindingNavigatorPositionItem
        Me.DocFTMCDatoBindingNavigator.Size = New System.Drawing.Size(641, 25)
        Me.DocFTMCDatoBindingNavigator.TabIndex = 0
        Me.DocFTMCDatoBindingNavigator.Text = "BindingNavigator1"
        '
        'BindingNavigatorMoveFirstItem
        '
        Me.BindingNavigatorMoveFirstItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveFirstItem.Image = CType(resources.GetObject("BindingNavigatorMoveFirstItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveFirstItem.Name = "BindingNavigatorMoveFirstItem"
        Me.BindingNavigatorMoveFirstItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveFirstItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveFirstItem.Text = "Sposta in prima posizione"
        '
        'BindingNavigatorMovePreviousItem
        '
        Me.BindingNavigatorMovePreviousItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMovePreviousItem.Image = CType(resources.GetObject("BindingNavigatorMovePreviousItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMovePreviousItem.Name = "BindingNavigatorMovePreviousItem"
        Me.BindingNavigatorMovePreviousItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMovePreviousItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMovePreviousItem.Text = "Sposta indietro"
        '
        'BindingNavigatorSeparator
        '
        Me.BindingNavigatorSeparator.Name = "BindingNavigatorSeparator"
        Me.BindingNavigatorSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorPositionItem
        '
        Me.BindingNavigatorPositionItem.AccessibleName = "Posizione"
        Me.BindingNavigatorPositionItem.AutoSize = False
        Me.BindingNavigatorPositionItem.Name = "BindingNavigatorPositionItem"
        Me.BindingNavigatorPositionItem.Size = New System.Drawing.Size(50, 21)
        Me.BindingNavigatorPositionItem.Text = "1"
        Me.BindingNavigatorPositionItem.ToolTipText = "Posizione corrente"
        '
        'BindingNavigatorCountItem
        '
        Me.BindingNavigatorCountItem.Name = "BindingNavigatorCountItem"
        Me.BindingNavigatorCountItem.Size = New System.Drawing.Size(34, 13)
        Me.BindingNavigatorCountItem.Text = "di {0}"
        Me.BindingNavigatorCountItem.ToolTipText = "Numero totale di elementi"
        '
        'BindingNavigatorSeparator1
        '
        Me.BindingNavigatorSeparator1.Name = "BindingNavigatorSeparator"
        Me.BindingNavigatorSeparator1.Size = New System.Drawing.Size(6, 6)
        '
        'BindingNavigatorMoveNextItem
        '
        Me.BindingNavigatorMoveNextItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveNextItem.Image = CType(resources.GetObject("BindingNavigatorMoveNextItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveNextItem.Name = "BindingNavigatorMoveNextItem"
        Me.BindingNavigatorMoveNextItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveNextItem.Size = New System.Drawing.Size(23, 20)
        Me.BindingNavigatorMoveNextItem.Text = "Sposta avanti"
        '
        'BindingNavigatorMoveLastItem
        '
        Me.BindingNavigatorMoveLastItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveLastItem.Image = CType(resources.GetObject("BindingNavigatorMoveLastItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveLastItem.Name = "BindingNavigatorMoveLastItem"
        Me.BindingNavigatorMoveLastItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveLastItem.Size = New System.Drawing.Size(23, 20)
        Me.BindingNavigatorMoveLastItem.Text = "Sposta in ultima posizione"
        '
        'BindingNavigatorSeparator2
        '
        Me.BindingNavigatorSeparator2.Name = "BindingNavigatorSeparator"
        Me.BindingNavigatorSeparator2.Size = New System.Drawing.Size(6, 6)
        '
        'BindingNavigatorAddNewItem
        '
        Me.BindingNavigatorAddNewItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorAddNewItem.Image = CType(resources.GetObject("BindingNavigatorAddNewItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorAddNewItem.Name = "BindingNavigatorAddNewItem"
        Me.BindingNavigatorAddNewItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorAddNewItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorAddNewItem.Text = "Aggiungi nuovo"
        '
        'BindingNavigatorDeleteItem
        '
        Me.BindingNavigatorDeleteItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorDeleteItem.Image = CType(resources.GetObject("BindingNavigatorDeleteItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorDeleteItem.Name = "BindingNavigatorDeleteItem"
        Me.BindingNavigatorDeleteItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorDeleteItem.Size = New System.Drawing.Size(23, 20)
        Me.BindingNavigatorDeleteItem.Text = "Elimina"
        '
        'DocFTMCDatoBindingNavigatorSaveItem
        '
        Me.DocFTMCDatoBindingNavigatorSaveItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DocFTMCDatoBindingNavigatorSaveItem.Image = CType(resources.GetObject("DocFTMCDatoBindingNavigatorSaveItem.Image"), System.Drawing.Image)
        Me.DocFTMCDatoBindingNavigatorSaveItem.Name = "DocFTMCDatoBindingNavigatorSaveItem"
        Me.DocFTMCDatoBindingNavigatorSaveItem.Size = New System.Drawing.Size(23, 23)
        Me.DocFTMCDatoBindingNavigatorSaveItem.Text = "Salva dati"
        '
        'DocFTMCDatoDataGridView
        '
        Me.DocFTMCDatoDataGridView.AutoGenerateColumns = False
        Me.DocFTMCDatoDataGridView.DataSource = Me.DocFTMCDatoBindingSource
        Me.DocFTMCDatoDataGridView.Location = New System.Drawing.Point(0, 28)
        Me.DocFTMCDatoDataGridView.Name = "DocFTMCDatoDataGridView"
        Me.DocFTMCDatoDataGridView.Size = New System.Drawing.Size(641, 330)
        Me.DocFTMCDatoDataGridView.TabIndex = 1
        '
        'frmTest
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(641, 358)
        Me.Controls.Add(Me.DocFTMCDatoDataGridView)
        Me.Controls.Add(Me.DocFTMCDatoBindingNavigator)
        Me.Name = "frmTest"
        Me.Text = "frmTest"
        CType(Me.CemfuDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DocFTMCDatoBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DocFTMCDatoBindingNavigator, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DocFTMCDatoBindingNavigator.ResumeLayout(False)
        Me.DocFTMCDatoBindingNavigator.PerformLayout()
        CType(Me.DocFTMCDatoDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CemfuDataSet As Jallavik.Macchine.Datasets.cemfuDataSet
    Friend WithEvents DocFTMCDatoBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents DocFTMCDatoTableAdapter As Jallavik.Macchine.Datasets.cemfuDataSetTableAdapters.docFTMCDatoTableAdapter
    Friend WithEvents DocFTMCDatoBindingNavigator As System.Windows.Forms.BindingNavigator
    Friend WithEvents BindingNavigatorAddNewItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorCountItem As System.Windows.Forms.ToolStripLabel
    Friend WithEvents BindingNavigatorDeleteItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMoveFirstItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMovePreviousItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorPositionItem As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents BindingNavigatorSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveNextItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMoveLastItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DocFTMCDatoBindingNavigatorSaveItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents DocFTMCDatoDataGridView As System.Windows.Forms.DataGridView
End Class
