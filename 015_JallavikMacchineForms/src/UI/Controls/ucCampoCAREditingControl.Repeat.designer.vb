Imports Jallavik.Framework.UI.Tabs
Imports Jallavik.Framework.UI.SplitContainerExtender
Namespace UI.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucCampoCAREditingControl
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucCampoCAREditingControl))
        Me.barCommands = New System.Windows.Forms.ToolStrip()
        Me.buSelect = New System.Windows.Forms.ToolStripButton()
        Me.buUnSelect = New System.Windows.Forms.ToolStripButton()
        Me.panMain = New System.Windows.Forms.SplitContainer()
        Me.tabFilter = New Jallavik.Framework.UI.Tabs.TabStrip()
        Me.P0 = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.P1 = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.P2 = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.P3 = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.P9 = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.buFilterCollection = New System.Windows.Forms.ToolStripDropDownButton()
        Me.mnuFilterCollectionAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.setFilterCollection = New System.Windows.Forms.ToolStripSeparator()
        Me.grdCollection = New Jallavik.Macchine.Forms.UI.Grids.grdCartelliDataListView()
        Me.labJunk01 = New System.Windows.Forms.Label()
        Me.grdSelection = New Jallavik.Macchine.Forms.UI.Grids.grdCartelliDataListView()
        Me.barCommands.SuspendLayout()
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.Panel1.SuspendLayout()
        Me.panMain.Panel2.SuspendLayout()
        Me.panMain.SuspendLayout()
        Me.tabFilter.SuspendLayout()
        CType(Me.grdCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdSelection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'barCommands
        '
        Me.barCommands.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.buSelect, Me.buUnSelect})
        Me.barCommands.Location = New System.Drawing.Point(0, 0)
        Me.barCommands.Name = "barCommands"
        Me.barCommands.Size = New System.Drawing.Size(400, 25)
        Me.barCommands.TabIndex = 0
        Me.barCommands.Text = "ToolStrip1"
        '
        'buSelect
        '
        Me.buSelect.Image = Global.Jallavik.Macchine.Forms.My.Resources.Resources.tbrAdds16
        Me.buSelect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buSelect.Name = "buSelect"
        Me.buSelect.Size = New System.Drawing.Size(118, 22)
        Me.buSelect.Text = "Seleziona cartello"
        Me.buSelect.ToolTipText = "Aggiunge il cartello alla selezione"
        '
        'buUnSelect
        '
        Me.buUnSelect.Image = Global.Jallavik.Macchine.Forms.My.Resources.Resources.tbrDels16
        Me.buUnSelect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buUnSelect.Name = "buUnSelect"
        Me.buUnSelect.Size = New System.Drawing.Size(133, 22)
        Me.buUnSelect.Text = "Rimuovi selezionato"
        Me.buUnSelect.ToolTipText = "Rimuove il cartello dalla selezione"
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
        'tabFilter
        '
        Me.tabFilter.AutoSize = False
        Me.tabFilter.FlipButtons = False
        Me.tabFilter.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tabFilter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P0, Me.P1, Me.P2, Me.P3, Me.P9, Me.buFilterCollection})
        Me.tabFilter.Location = New System.Drawing.Point(0, 0)
        Me.tabFilter.Name = "tabFilter"
        Me.tabFilter.RenderStyle = System.Windows.Forms.ToolStripRenderMode.System
        Me.tabFilter.SelectedTab = Me.P0
        Me.tabFilter.Size = New System.Drawing.Size(400, 25)
        Me.tabFilter.TabIndex = 11
        Me.tabFilter.Text = "Filtro cartelli"
        Me.tabFilter.UseVisualStyles = True
        '
        'P0
        '
        Me.P0.Checked = True
        Me.P0.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.P0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.P0.HotTextColor = System.Drawing.SystemColors.ControlText
        Me.P0.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.P0.IsSelected = True
        Me.P0.Margin = New System.Windows.Forms.Padding(0)
        Me.P0.Name = "P0"
        Me.P0.Padding = New System.Windows.Forms.Padding(0)
        Me.P0.SelectedFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.P0.SelectedTextColor = System.Drawing.SystemColors.ControlText
        Me.P0.Size = New System.Drawing.Size(36, 25)
        Me.P0.Text = "Tutti"
        Me.P0.ToolTipText = "Mostra tutti i cartelli in vigore"
        '
        'P1
        '
        Me.P1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.P1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.P1.HotTextColor = System.Drawing.SystemColors.ControlText
        Me.P1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.P1.IsSelected = False
        Me.P1.Margin = New System.Windows.Forms.Padding(0)
        Me.P1.Name = "P1"
        Me.P1.Padding = New System.Windows.Forms.Padding(0)
        Me.P1.SelectedFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.P1.SelectedTextColor = System.Drawing.SystemColors.ControlText
        Me.P1.Size = New System.Drawing.Size(54, 25)
        Me.P1.Text = "Pericolo"
        Me.P1.ToolTipText = "Mostra tutti i cartelli di pericolo in vigore"
        '
        'P2
        '
        Me.P2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.P2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.P2.HotTextColor = System.Drawing.SystemColors.ControlText
        Me.P2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.P2.IsSelected = False
        Me.P2.Margin = New System.Windows.Forms.Padding(0)
        Me.P2.Name = "P2"
        Me.P2.Padding = New System.Windows.Forms.Padding(0)
        Me.P2.SelectedFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.P2.SelectedTextColor = System.Drawing.SystemColors.ControlText
        Me.P2.Size = New System.Drawing.Size(48, 25)
        Me.P2.Text = "Divieto"
        Me.P2.ToolTipText = "Mostra tutti i cartelli di divieto in vigore"
        '
        'P3
        '
        Me.P3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.P3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.P3.HotTextColor = System.Drawing.SystemColors.ControlText
        Me.P3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.P3.IsSelected = False
        Me.P3.Margin = New System.Windows.Forms.Padding(0)
        Me.P3.Name = "P3"
        Me.P3.Padding = New System.Windows.Forms.Padding(0)
        Me.P3.SelectedFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.P3.SelectedTextColor = System.Drawing.SystemColors.ControlText
        Me.P3.Size = New System.Drawing.Size(54, 25)
        Me.P3.Text = "Obbligo"
        Me.P3.ToolTipText = "Mostra tutti i cartelli di obbligo in vigore"
        '
        'P9
        '
        Me.P9.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.P9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.P9.HotTextColor = System.Drawing.SystemColors.ControlText
        Me.P9.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.P9.IsSelected = False
        Me.P9.Margin = New System.Windows.Forms.Padding(0)
        Me.P9.Name = "P9"
        Me.P9.Padding = New System.Windows.Forms.Padding(0)
        Me.P9.SelectedFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.P9.SelectedTextColor = System.Drawing.SystemColors.ControlText
        Me.P9.Size = New System.Drawing.Size(71, 25)
        Me.P9.Text = "Altri cartelli"
        Me.P9.ToolTipText = "Mostra i cartelli di altro tipo in vigore"
        '
        'buFilterCollection
        '
        Me.buFilterCollection.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.buFilterCollection.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.buFilterCollection.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFilterCollectionAll, Me.setFilterCollection})
        Me.buFilterCollection.Image = CType(resources.GetObject("buFilterCollection.Image"), System.Drawing.Image)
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
        'setFilterCollection
        '
        Me.setFilterCollection.Name = "setFilterCollection"
        Me.setFilterCollection.Size = New System.Drawing.Size(156, 6)
        '
        'grdCollection
        '
        Me.grdCollection.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdCollection.DataSource = Nothing
        Me.grdCollection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdCollection.FullRowSelect = True
        Me.grdCollection.GridLines = True
        Me.grdCollection.HideSelection = False
        Me.grdCollection.Location = New System.Drawing.Point(0, 25)
        Me.grdCollection.MultiSelect = False
        Me.grdCollection.Name = "grdCollection"
        Me.grdCollection.OwnerDraw = True
        Me.grdCollection.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdCollection.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.grdCollection.ShowCommandMenuOnRightClick = True
        Me.grdCollection.Size = New System.Drawing.Size(400, 162)
        Me.grdCollection.TabIndex = 12
        Me.grdCollection.TintSortColumn = True
        Me.grdCollection.UseCompatibleStateImageBehavior = False
        Me.grdCollection.UseCustomSelectionColors = True
        Me.grdCollection.UseFiltering = True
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
        Me.labJunk01.TabIndex = 7
        Me.labJunk01.Text = "Cartelli selezionati:"
        Me.labJunk01.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grdSelection
        '
        Me.grdSelection.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdSelection.DataSource = Nothing
        Me.grdSelection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdSelection.FullRowSelect = True
        Me.grdSelection.GridLines = True
        Me.grdSelection.HideSelection = False
        Me.grdSelection.Location = New System.Drawing.Point(0, 20)
        Me.grdSelection.MultiSelect = False
        Me.grdSelection.Name = "grdSelection"
        Me.grdSelection.OwnerDraw = True
        Me.grdSelection.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdSelection.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.grdSelection.ShowCommandMenuOnRightClick = True
        Me.grdSelection.Size = New System.Drawing.Size(400, 164)
        Me.grdSelection.TabIndex = 8
        Me.grdSelection.TintSortColumn = True
        Me.grdSelection.UseCompatibleStateImageBehavior = False
        Me.grdSelection.UseCustomSelectionColors = True
        Me.grdSelection.UseFiltering = True
        Me.grdSelection.View = System.Windows.Forms.View.Details
        '
        'ucCampoCAREditingControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.barCommands)
        Me.Name = "ucCampoCAREditingControl"
        Me.Size = New System.Drawing.Size(400, 400)
        Me.barCommands.ResumeLayout(False)
        Me.barCommands.PerformLayout()
        Me.panMain.Panel1.ResumeLayout(False)
        Me.panMain.Panel2.ResumeLayout(False)
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.tabFilter.ResumeLayout(False)
        Me.tabFilter.PerformLayout()
        CType(Me.grdCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdSelection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
