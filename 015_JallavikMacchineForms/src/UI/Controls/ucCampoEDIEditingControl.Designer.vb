Namespace UI.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucCampoEDIEditingControl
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

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.barCommands = New System.Windows.Forms.ToolStrip()
        Me.buSelect = New System.Windows.Forms.ToolStripButton()
        Me.buUnSelect = New System.Windows.Forms.ToolStripButton()
        Me.panMain = New System.Windows.Forms.SplitContainer()
        Me.grdCollection = New Jallavik.Macchine.Forms.UI.Grids.grdAllegatiDataListView()
        Me.tabFilter = New Jallavik.Framework.UI.Tabs.TabStrip()
        Me.P0 = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.P1 = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.barCommands.SuspendLayout()
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.Panel1.SuspendLayout()
        Me.panMain.SuspendLayout()
        CType(Me.grdCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabFilter.SuspendLayout()
        Me.SuspendLayout()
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
        Me.buSelect.Size = New System.Drawing.Size(142, 22)
        Me.buSelect.Text = "Aggiungi immagine..."
        Me.buSelect.ToolTipText = "Aggiunge un'immagine al campo selezionato"
        '
        'buUnSelect
        '
        Me.buUnSelect.Image = My.Resources.Resources.tbrDels16
        Me.buUnSelect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.buUnSelect.Name = "buUnSelect"
        Me.buUnSelect.Size = New System.Drawing.Size(132, 22)
        Me.buUnSelect.Text = "Rimuovi selezionata"
        Me.buUnSelect.ToolTipText = "Elimina l'immagine selezionata"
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
        Me.panMain.Size = New System.Drawing.Size(400, 375)
        Me.panMain.SplitterDistance = 187
        Me.panMain.TabIndex = 2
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
        'tabFilter
        '
        Me.tabFilter.AutoSize = False
        Me.tabFilter.FlipButtons = False
        Me.tabFilter.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tabFilter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P0, Me.P1})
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
        Me.P0.Size = New System.Drawing.Size(97, 25)
        Me.P0.Text = "Campo corrente"
        Me.P0.ToolTipText = "Mostra tutte le immagini allegate al campo selezionato"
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
        Me.P1.Size = New System.Drawing.Size(114, 25)
        Me.P1.Text = "Tutto il documento"
        Me.P1.ToolTipText = "Mostra tutte le immagini allegate a questo documento"
        '
        'ucCampoEDIEditingControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.barCommands)
        Me.Name = "ucCampoEDIEditingControl"
        Me.Size = New System.Drawing.Size(400, 400)
        Me.barCommands.ResumeLayout(False)
        Me.barCommands.PerformLayout()
        Me.panMain.Panel1.ResumeLayout(False)
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        CType(Me.grdCollection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabFilter.ResumeLayout(False)
        Me.tabFilter.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents barCommands As System.Windows.Forms.ToolStrip
    Friend WithEvents buSelect As System.Windows.Forms.ToolStripButton
    Friend WithEvents buUnSelect As System.Windows.Forms.ToolStripButton
    Friend WithEvents panMain As System.Windows.Forms.SplitContainer
    Friend WithEvents grdCollection As Grids.grdAllegatiDataListView
    Friend WithEvents tabFilter As Framework.UI.Tabs.TabStrip
    Friend WithEvents P0 As Framework.UI.Tabs.TabStripButton
    Friend WithEvents P1 As Framework.UI.Tabs.TabStripButton
End Class
End Namespace
