<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFileSharing
    Inherits Framework.UI.DockingSuite.Docking.DockContent

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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
    'Può essere modificata  in Progettazione Windows Form.
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFileSharing))
        Me.tabFilter = New Jallavik.Framework.UI.Tabs.TabStrip()
        Me.pagDownload = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.pagUpload = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.buPlay = New System.Windows.Forms.ToolStripButton()
        Me.buPause = New System.Windows.Forms.ToolStripButton()
        Me.buPlayAll = New System.Windows.Forms.ToolStripButton()
        Me.buShutDown = New System.Windows.Forms.ToolStripButton()
        Me.grdTransfer = New Jallavik.Framework.UI.List.ucDataListView()
        Me.tabFilter.SuspendLayout()
        CType(Me.grdTransfer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabFilter
        '
        resources.ApplyResources(Me.tabFilter, "tabFilter")
        Me.tabFilter.FlipButtons = False
        Me.tabFilter.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tabFilter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.pagDownload, Me.pagUpload, Me.buPlay, Me.buPause, Me.buPlayAll, Me.buShutDown})
        Me.tabFilter.Name = "tabFilter"
        Me.tabFilter.RenderStyle = System.Windows.Forms.ToolStripRenderMode.System
        Me.tabFilter.SelectedTab = Me.pagDownload
        Me.tabFilter.UseVisualStyles = True
        '
        'pagDownload
        '
        resources.ApplyResources(Me.pagDownload, "pagDownload")
        Me.pagDownload.Checked = True
        Me.pagDownload.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.pagDownload.HotTextColor = System.Drawing.SystemColors.ControlText
        Me.pagDownload.IsSelected = True
        Me.pagDownload.Margin = New System.Windows.Forms.Padding(0)
        Me.pagDownload.Name = "pagDownload"
        Me.pagDownload.Padding = New System.Windows.Forms.Padding(0)
        Me.pagDownload.SelectedFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.pagDownload.SelectedTextColor = System.Drawing.SystemColors.ControlText
        '
        'pagUpload
        '
        resources.ApplyResources(Me.pagUpload, "pagUpload")
        Me.pagUpload.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.pagUpload.HotTextColor = System.Drawing.SystemColors.ControlText
        Me.pagUpload.IsSelected = False
        Me.pagUpload.Margin = New System.Windows.Forms.Padding(0)
        Me.pagUpload.Name = "pagUpload"
        Me.pagUpload.Padding = New System.Windows.Forms.Padding(0)
        Me.pagUpload.SelectedFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.pagUpload.SelectedTextColor = System.Drawing.SystemColors.ControlText
        '
        'buPlay
        '
        resources.ApplyResources(Me.buPlay, "buPlay")
        Me.buPlay.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buPlay.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrPlays16
        Me.buPlay.Name = "buPlay"
        '
        'buPause
        '
        resources.ApplyResources(Me.buPause, "buPause")
        Me.buPause.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buPause.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrPauses16
        Me.buPause.Name = "buPause"
        '
        'buPlayAll
        '
        resources.ApplyResources(Me.buPlayAll, "buPlayAll")
        Me.buPlayAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buPlayAll.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrPlayAlls16
        Me.buPlayAll.Name = "buPlayAll"
        '
        'buShutDown
        '
        resources.ApplyResources(Me.buShutDown, "buShutDown")
        Me.buShutDown.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.buShutDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.buShutDown.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrShutDowns16
        Me.buShutDown.Name = "buShutDown"
        '
        'grdTransfer
        '
        resources.ApplyResources(Me.grdTransfer, "grdTransfer")
        Me.grdTransfer.AllowWordWrap = False
        Me.grdTransfer.BindingSourceDataMember = Nothing
        Me.grdTransfer.BindingSourceDataSource = Nothing
        Me.grdTransfer.BindingSourceFilter = Nothing
        Me.grdTransfer.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdTransfer.ColumnCheckVisible = False
        Me.grdTransfer.ColumnIconVisible = False
        Me.grdTransfer.ColumnRadioVisible = False
        Me.grdTransfer.DataSource = Nothing
        Me.grdTransfer.FullRowSelect = True
        Me.grdTransfer.GridLines = True
        Me.grdTransfer.HideSelection = False
        Me.grdTransfer.MultiSelect = False
        Me.grdTransfer.Name = "grdTransfer"
        Me.grdTransfer.Overlay = Nothing
        Me.grdTransfer.OverlayText.Text = resources.GetString("resource.Text")
        Me.grdTransfer.OwnerDraw = True
        Me.grdTransfer.PrimaryKeyName = "GUID"
        Me.grdTransfer.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdTransfer.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.grdTransfer.ShowCommandMenuOnRightClick = True
        Me.grdTransfer.TableLayout = Nothing
        Me.grdTransfer.TintSortColumn = True
        Me.grdTransfer.UseCompatibleStateImageBehavior = False
        Me.grdTransfer.UseCustomSelectionColors = True
        Me.grdTransfer.UseFiltering = True
        Me.grdTransfer.View = System.Windows.Forms.View.Details
        '
        'frmFileSharing
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.grdTransfer)
        Me.Controls.Add(Me.tabFilter)
        Me.DockAreas = CType(((((Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.Float Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockLeft) _
            Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockRight) _
            Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockTop) _
            Or Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockBottom), Jallavik.Framework.UI.DockingSuite.Docking.DockAreas)
        Me.Name = "frmFileSharing"
        Me.TabText = "File Sharing"
        Me.tabFilter.ResumeLayout(False)
        Me.tabFilter.PerformLayout()
        CType(Me.grdTransfer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tabFilter As Framework.UI.Tabs.TabStrip
    Friend WithEvents pagDownload As Framework.UI.Tabs.TabStripButton
    Friend WithEvents pagUpload As Framework.UI.Tabs.TabStripButton
    Friend WithEvents buPlay As System.Windows.Forms.ToolStripButton
    Friend WithEvents buPause As System.Windows.Forms.ToolStripButton
    Friend WithEvents buPlayAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents buShutDown As System.Windows.Forms.ToolStripButton
    Friend WithEvents grdTransfer As Framework.UI.List.ucDataListView
End Class
