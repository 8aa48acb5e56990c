Namespace UI.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucCampoPEREditingControl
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

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucCampoPEREditingControl))
        Me.barCommands = New System.Windows.Forms.ToolStrip()
        Me.buSelect = New System.Windows.Forms.ToolStripButton()
        Me.buUnSelect = New System.Windows.Forms.ToolStripButton()
        Me.tabFilter = New Jallavik.Framework.UI.Tabs.TabStrip()
        Me.P0 = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.P1 = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.P2 = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.P3 = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.buFilterCollection = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuFilterCollectionAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.sepFilterCollection = New System.Windows.Forms.ToolStripSeparator()
        Me.panMain = New System.Windows.Forms.SplitContainer()
        Me.grdCollection = New Jallavik.Macchine.Forms.UI.Grids.grdPericoliDataListView()
        Me.labJunk01 = New System.Windows.Forms.Label()
        Me.grdSelection = New Jallavik.Macchine.Forms.UI.Grids.grdPericoliDataListView()
        Me.barCommands.SuspendLayout()
        Me.tabFilter.SuspendLayout()
        CType(Me.panMain,System.ComponentModel.ISupportInitialize).BeginInit
        Me.panMain.Panel1.SuspendLayout
        Me.panMain.Panel2.SuspendLayout
        Me.panMain.SuspendLayout
        CType(Me.grdCollection,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.grdSelection,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'barCommands
        '
        Me.barCommands.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buSelect, Me.buUnSelect})
        Me.barCommands.Location = New System.Drawing.Point(0, 0)
        Me.barCommands.Name = "barCommands"
        Me.barCommands.Size = New System.Drawing.Size(400, 25)
        Me.barCommands.TabIndex = 1
        Me.barCommands.Text = "ToolStrip1"
        '
        'buSelect
        '
        Me.buSelect.Image = My.Resources.Resources.tbrAdds16
        Me.buSelect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buSelect.Name = "buSelect"
        Me.buSelect.Size = New System.Drawing.Size(122, 22)
        Me.buSelect.Text = "Seleziona pericolo"
        Me.buSelect.ToolTipText = "Aggiunge il pericolo alla selezione"
        '
        'buUnSelect
        '
        Me.buUnSelect.Image = My.Resources.Resources.tbrDels16
        Me.buUnSelect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buUnSelect.Name = "buUnSelect"
        Me.buUnSelect.Size = New System.Drawing.Size(133, 22)
        Me.buUnSelect.Text = "Rimuovi selezionato"
        Me.buUnSelect.ToolTipText = "Rimuove il pericolo dalla selezione"
        '
        'tabFilter
        '
        Me.tabFilter.FlipButtons = false
        Me.tabFilter.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tabFilter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P0, Me.P1, Me.P2, Me.P3, Me.buFilterCollection})
        Me.tabFilter.Location = New System.Drawing.Point(0, 0)
        Me.tabFilter.Name = "tabFilter"
        Me.tabFilter.RenderStyle = System.Windows.Forms.ToolStripRenderMode.Custom
        Me.tabFilter.SelectedTab = Me.P0
        Me.tabFilter.Size = New System.Drawing.Size(400, 25)
        Me.tabFilter.TabIndex = 6
        Me.tabFilter.Text = "Filtro pericoli"
        Me.tabFilter.UseVisualStyles = true
        '
        'P0
        '
        Me.P0.Checked = true
        Me.P0.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.P0.HotTextColor = System.Drawing.SystemColors.ControlText
        Me.P0.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.P0.IsSelected = true
        Me.P0.Margin = New System.Windows.Forms.Padding(0)
        Me.P0.Name = "P0"
        Me.P0.Padding = New System.Windows.Forms.Padding(0)
        Me.P0.SelectedFont = New System.Drawing.Font("Segoe UI", 9!)
        Me.P0.SelectedTextColor = System.Drawing.SystemColors.ControlText
        Me.P0.Size = New System.Drawing.Size(36, 25)
        Me.P0.Text = "Tutti"
        Me.P0.ToolTipText = "Mostra tutti i pericoli, gli eventi, e le situazioni pericolose in vigore"
        '
        'P1
        '
        Me.P1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.P1.HotTextColor = System.Drawing.SystemColors.ControlText
        Me.P1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.P1.IsSelected = false
        Me.P1.Margin = New System.Windows.Forms.Padding(0)
        Me.P1.Name = "P1"
        Me.P1.Padding = New System.Windows.Forms.Padding(0)
        Me.P1.SelectedFont = New System.Drawing.Font("Segoe UI", 9!)
        Me.P1.SelectedTextColor = System.Drawing.SystemColors.ControlText
        Me.P1.Size = New System.Drawing.Size(50, 25)
        Me.P1.Text = "Pericoli"
        Me.P1.ToolTipText = "Mostra tutti i pericoli in vigore"
        '
        'P2
        '
        Me.P2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.P2.HotTextColor = System.Drawing.SystemColors.ControlText
        Me.P2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.P2.IsSelected = false
        Me.P2.Margin = New System.Windows.Forms.Padding(0)
        Me.P2.Name = "P2"
        Me.P2.Padding = New System.Windows.Forms.Padding(0)
        Me.P2.SelectedFont = New System.Drawing.Font("Segoe UI", 9!)
        Me.P2.SelectedTextColor = System.Drawing.SystemColors.ControlText
        Me.P2.Size = New System.Drawing.Size(97, 25)
        Me.P2.Text = "Eventi pericolosi"
        Me.P2.ToolTipText = "Mostra tutti gli eventi pericolosi in vigore"
        '
        'P3
        '
        Me.P3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.P3.HotTextColor = System.Drawing.SystemColors.ControlText
        Me.P3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.P3.IsSelected = false
        Me.P3.Margin = New System.Windows.Forms.Padding(0)
        Me.P3.Name = "P3"
        Me.P3.Padding = New System.Windows.Forms.Padding(0)
        Me.P3.SelectedFont = New System.Drawing.Font("Segoe UI", 9!)
        Me.P3.SelectedTextColor = System.Drawing.SystemColors.ControlText
        Me.P3.Size = New System.Drawing.Size(119, 25)
        Me.P3.Text = "Situazioni pericolose"
        Me.P3.ToolTipText = "Mostra tutte le situazioni pericolose in vigore"
        '
        'buFilterCollection
        '
        Me.buFilterCollection.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.buFilterCollection.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.buFilterCollection.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFilterCollectionAll, Me.sepFilterCollection})
        Me.buFilterCollection.Image = CType(resources.GetObject("buFilterCollection.Image"),System.Drawing.Image)
        Me.buFilterCollection.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buFilterCollection.Name = "buFilterCollection"
        Me.buFilterCollection.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.buFilterCollection.Size = New System.Drawing.Size(96, 22)
        Me.buFilterCollection.Text = "Raccolta: tutte"
        '
        'mnuFilterCollectionAll
        '
        Me.mnuFilterCollectionAll.Name = "mnuFilterCollectionAll"
        Me.mnuFilterCollectionAll.Size = New System.Drawing.Size(159, 22)
        Me.mnuFilterCollectionAll.Text = "Tutte le raccolte"
        '
        'sepFilterCollection
        '
        Me.sepFilterCollection.Name = "sepFilterCollection"
        Me.sepFilterCollection.Size = New System.Drawing.Size(156, 6)
        '
        'panMain
        '
        Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMain.Location = New System.Drawing.Point(0, 25)
        Me.panMain.Name = "panMain"
        Me.panMain.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'panMain.Panel1
        '
        Me.panMain.Panel1.Controls.Add(Me.grdCollection)
        Me.panMain.Panel1.Controls.Add(Me.tabFilter)
        '
        'panMain.Panel2
        '
        Me.panMain.Panel2.Controls.Add(Me.grdSelection)
        Me.panMain.Panel2.Controls.Add(Me.labJunk01)
        Me.panMain.Size = New System.Drawing.Size(400, 375)
        Me.panMain.SplitterDistance = 187
        Me.panMain.TabIndex = 1
        '
        'grdCollection
        '
        Me.grdCollection.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdCollection.DataSource = Nothing
        Me.grdCollection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdCollection.FullRowSelect = true
        Me.grdCollection.GridLines = true
        Me.grdCollection.HideSelection = false
        Me.grdCollection.Location = New System.Drawing.Point(0, 25)
        Me.grdCollection.MultiSelect = false
        Me.grdCollection.Name = "grdCollection"
        Me.grdCollection.OwnerDraw = true
        Me.grdCollection.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdCollection.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15,Byte),Integer), CType(CType(227,Byte),Integer), CType(CType(227,Byte),Integer), CType(CType(227,Byte),Integer))
        Me.grdCollection.ShowCommandMenuOnRightClick = true
        Me.grdCollection.Size = New System.Drawing.Size(400, 162)
        Me.grdCollection.TabIndex = 7
        Me.grdCollection.TintSortColumn = true
        Me.grdCollection.UseCompatibleStateImageBehavior = false
        Me.grdCollection.UseCustomSelectionColors = true
        Me.grdCollection.UseFiltering = true
        Me.grdCollection.View = System.Windows.Forms.View.Details
        '
        'labJunk01
        '
        Me.labJunk01.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.labJunk01.Dock = System.Windows.Forms.DockStyle.Top
        Me.labJunk01.Location = New System.Drawing.Point(0, 0)
        Me.labJunk01.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.labJunk01.MaximumSize = New System.Drawing.Size(0, 20)
        Me.labJunk01.MinimumSize = New System.Drawing.Size(0, 20)
        Me.labJunk01.Name = "labJunk01"
        Me.labJunk01.Size = New System.Drawing.Size(400, 20)
        Me.labJunk01.TabIndex = 8
        Me.labJunk01.Text = "Pericoli selezionati:"
        Me.labJunk01.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grdSelection
        '
        Me.grdSelection.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdSelection.DataSource = Nothing
        Me.grdSelection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdSelection.FullRowSelect = true
        Me.grdSelection.GridLines = true
        Me.grdSelection.HideSelection = false
        Me.grdSelection.Location = New System.Drawing.Point(0, 20)
        Me.grdSelection.MultiSelect = false
        Me.grdSelection.Name = "grdSelection"
        Me.grdSelection.OwnerDraw = true
        Me.grdSelection.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdSelection.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15,Byte),Integer), CType(CType(227,Byte),Integer), CType(CType(227,Byte),Integer), CType(CType(227,Byte),Integer))
        Me.grdSelection.ShowCommandMenuOnRightClick = true
        Me.grdSelection.Size = New System.Drawing.Size(400, 164)
        Me.grdSelection.TabIndex = 9
        Me.grdSelection.TintSortColumn = true
        Me.grdSelection.UseCompatibleStateImageBehavior = false
        Me.grdSelection.UseCustomSelectionColors = true
        Me.grdSelection.UseFiltering = true
        Me.grdSelection.View = System.Windows.Forms.View.Details
        '
        'ucCampoPEREditingControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.barCommands)
        Me.Name = "ucCampoPEREditingControl"
        Me.Size = New System.Drawing.Size(400, 400)
        Me.barCommands.ResumeLayout(false)
        Me.barCommands.PerformLayout
        Me.tabFilter.ResumeLayout(false)
        Me.tabFilter.PerformLayout
        Me.panMain.Panel1.ResumeLayout(false)
        Me.panMain.Panel1.PerformLayout
        Me.panMain.Panel2.ResumeLayout(false)
        CType(Me.panMain,System.ComponentModel.ISupportInitialize).EndInit
        Me.panMain.ResumeLayout(false)
        CType(Me.grdCollection,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.grdSelection,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub

End Class
End Namespace
