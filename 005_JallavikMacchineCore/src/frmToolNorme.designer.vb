<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmToolNorme
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmToolNorme))
        Me.buOk = New System.Windows.Forms.Button()
        Me.buCancel = New System.Windows.Forms.Button()
        Me.grdNorme = New Jallavik.Framework.UI.List.ucDataListView()
        Me.TabFiltro = New Jallavik.Framework.UI.Tabs.TabStrip()
        Me.P1 = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.P2 = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.P3 = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.panTitolo = New System.Windows.Forms.Panel()
        Me.labJunk = New System.Windows.Forms.Label()
        Me.picIco = New System.Windows.Forms.PictureBox()
        Me.panConsole = New System.Windows.Forms.TableLayoutPanel()
        Me.panAll = New System.Windows.Forms.TableLayoutPanel()
        Me.panMain = New System.Windows.Forms.Panel()
        CType(Me.grdNorme, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabFiltro.SuspendLayout()
        Me.panTitolo.SuspendLayout()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panConsole.SuspendLayout()
        Me.panAll.SuspendLayout()
        Me.panMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'buOk
        '
        Me.buOk.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.buOk, "buOk")
        Me.buOk.Name = "buOk"
        Me.buOk.UseVisualStyleBackColor = True
        '
        'buCancel
        '
        Me.buCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.buCancel, "buCancel")
        Me.buCancel.Name = "buCancel"
        Me.buCancel.UseVisualStyleBackColor = True
        '
        'grdNorme
        '
        Me.grdNorme.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.grdNorme.DataSource = Nothing
        resources.ApplyResources(Me.grdNorme, "grdNorme")
        Me.grdNorme.FullRowSelect = True
        Me.grdNorme.GridLines = True
        Me.grdNorme.HideSelection = False
        Me.grdNorme.MultiSelect = False
        Me.grdNorme.Name = "grdNorme"
        Me.grdNorme.OwnerDraw = True
        Me.grdNorme.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdNorme.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.grdNorme.ShowCommandMenuOnRightClick = True
        Me.grdNorme.ShowGroups = False
        Me.grdNorme.TintSortColumn = True
        Me.grdNorme.UseCompatibleStateImageBehavior = False
        Me.grdNorme.UseCustomSelectionColors = True
        Me.grdNorme.UseFiltering = True
        Me.grdNorme.View = System.Windows.Forms.View.Details
        '
        'TabFiltro
        '
        resources.ApplyResources(Me.TabFiltro, "TabFiltro")
        Me.TabFiltro.FlipButtons = False
        Me.TabFiltro.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TabFiltro.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P1, Me.P2, Me.P3})
        Me.TabFiltro.Name = "TabFiltro"
        Me.TabFiltro.RenderStyle = System.Windows.Forms.ToolStripRenderMode.System
        Me.TabFiltro.SelectedTab = Me.P1
        Me.TabFiltro.UseVisualStyles = True
        '
        'P1
        '
        Me.P1.Checked = True
        Me.P1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.P1.HotTextColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.P1, "P1")
        Me.P1.IsSelected = True
        Me.P1.Margin = New System.Windows.Forms.Padding(0)
        Me.P1.Name = "P1"
        Me.P1.Padding = New System.Windows.Forms.Padding(0)
        Me.P1.SelectedFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.P1.SelectedTextColor = System.Drawing.SystemColors.ControlText
        '
        'P2
        '
        Me.P2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.P2.HotTextColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.P2, "P2")
        Me.P2.IsSelected = False
        Me.P2.Margin = New System.Windows.Forms.Padding(0)
        Me.P2.Name = "P2"
        Me.P2.Padding = New System.Windows.Forms.Padding(0)
        Me.P2.SelectedFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.P2.SelectedTextColor = System.Drawing.SystemColors.ControlText
        '
        'P3
        '
        Me.P3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.P3.HotTextColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.P3, "P3")
        Me.P3.IsSelected = False
        Me.P3.Margin = New System.Windows.Forms.Padding(0)
        Me.P3.Name = "P3"
        Me.P3.Padding = New System.Windows.Forms.Padding(0)
        Me.P3.SelectedFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.P3.SelectedTextColor = System.Drawing.SystemColors.ControlText
        '
        'panTitolo
        '
        Me.panTitolo.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panTitolo.Controls.Add(Me.labJunk)
        Me.panTitolo.Controls.Add(Me.picIco)
        resources.ApplyResources(Me.panTitolo, "panTitolo")
        Me.panTitolo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panTitolo.Name = "panTitolo"
        '
        'labJunk
        '
        Me.labJunk.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.labJunk, "labJunk")
        Me.labJunk.Name = "labJunk"
        '
        'picIco
        '
        Me.picIco.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.picIco, "picIco")
        Me.picIco.Name = "picIco"
        Me.picIco.TabStop = False
        '
        'panConsole
        '
        resources.ApplyResources(Me.panConsole, "panConsole")
        Me.panConsole.Controls.Add(Me.buOk, 1, 0)
        Me.panConsole.Controls.Add(Me.buCancel, 2, 0)
        Me.panConsole.Name = "panConsole"
        '
        'panAll
        '
        resources.ApplyResources(Me.panAll, "panAll")
        Me.panAll.Controls.Add(Me.panMain, 0, 0)
        Me.panAll.Controls.Add(Me.panConsole, 0, 1)
        Me.panAll.Name = "panAll"
        '
        'panMain
        '
        Me.panMain.Controls.Add(Me.grdNorme)
        Me.panMain.Controls.Add(Me.TabFiltro)
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.Name = "panMain"
        '
        'frmToolNorme
        '
        Me.AcceptButton = Me.buOk
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.buCancel
        Me.Controls.Add(Me.panAll)
        Me.Controls.Add(Me.panTitolo)
        Me.Name = "frmToolNorme"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        CType(Me.grdNorme, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabFiltro.ResumeLayout(False)
        Me.TabFiltro.PerformLayout()
        Me.panTitolo.ResumeLayout(False)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panConsole.ResumeLayout(False)
        Me.panAll.ResumeLayout(False)
        Me.panAll.PerformLayout()
        Me.panMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Protected WithEvents buOk As System.Windows.Forms.Button
    Protected WithEvents buCancel As System.Windows.Forms.Button
    Protected WithEvents panTitolo As System.Windows.Forms.Panel
    Protected WithEvents labJunk As System.Windows.Forms.Label
    Protected WithEvents picIco As System.Windows.Forms.PictureBox
    Friend WithEvents grdNorme As Jallavik.Framework.UI.List.ucDataListView
    Friend WithEvents TabFiltro As Jallavik.Framework.UI.Tabs.TabStrip
    Friend WithEvents P1 As Jallavik.Framework.UI.Tabs.TabStripButton
    Friend WithEvents P2 As Jallavik.Framework.UI.Tabs.TabStripButton
    Friend WithEvents P3 As Jallavik.Framework.UI.Tabs.TabStripButton
    Friend WithEvents panConsole As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents panAll As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents panMain As System.Windows.Forms.Panel
End Class
