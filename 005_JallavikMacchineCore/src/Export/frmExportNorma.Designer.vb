Namespace Export
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExportNorma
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExportNorma))
        Me.buOk = New System.Windows.Forms.Button()
        Me.buCancel = New System.Windows.Forms.Button()
        Me.panOri = New System.Windows.Forms.GroupBox()
        Me.tabOri = New System.Windows.Forms.TableLayoutPanel()
        Me.labFileError = New System.Windows.Forms.Label()
        Me.txtFileName = New System.Windows.Forms.TextBox()
        Me.buBrowse = New System.Windows.Forms.Button()
        Me.picFileError = New System.Windows.Forms.PictureBox()
        Me.panPreview = New System.Windows.Forms.GroupBox()
        Me.tabPreview = New System.Windows.Forms.TableLayoutPanel()
        Me.labPreview = New System.Windows.Forms.Label()
        Me.tabFiltro = New Jallavik.Framework.UI.Tabs.TabStrip()
        Me.pag01 = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.pag02 = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.grdPreview = New Jallavik.Framework.UI.List.ucDataListView()
        Me.panProgresso = New System.Windows.Forms.GroupBox()
        Me.tabProgresso = New System.Windows.Forms.TableLayoutPanel()
        Me.proProgresso = New Jallavik.Framework.UI.ucCustomProgressBar()
        Me.labProgresso = New System.Windows.Forms.Label()
        Me.buDetail = New System.Windows.Forms.Button()
        Me.buExportConfig = New System.Windows.Forms.Button()
        Me.panTitolo = New System.Windows.Forms.Panel()
        Me.labJunk = New System.Windows.Forms.Label()
        Me.picIco = New System.Windows.Forms.PictureBox()
        Me.diaSave = New System.Windows.Forms.SaveFileDialog()
        Me.buHelp = New System.Windows.Forms.Button()
        Me.hlpProv = New System.Windows.Forms.HelpProvider()
        Me.panConsole = New System.Windows.Forms.TableLayoutPanel()
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.panOri.SuspendLayout()
        Me.tabOri.SuspendLayout()
        CType(Me.picFileError, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panPreview.SuspendLayout()
        Me.tabPreview.SuspendLayout()
        Me.tabFiltro.SuspendLayout()
        CType(Me.grdPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panProgresso.SuspendLayout()
        Me.tabProgresso.SuspendLayout()
        Me.panTitolo.SuspendLayout()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panConsole.SuspendLayout()
        Me.panMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'buOk
        '
        Me.buOk.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.buOk, "buOk")
        Me.buOk.Name = "buOk"
        Me.hlpProv.SetShowHelp(Me.buOk, CType(resources.GetObject("buOk.ShowHelp"), Boolean))
        Me.buOk.UseVisualStyleBackColor = True
        '
        'buCancel
        '
        Me.buCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.buCancel, "buCancel")
        Me.buCancel.Name = "buCancel"
        Me.hlpProv.SetShowHelp(Me.buCancel, CType(resources.GetObject("buCancel.ShowHelp"), Boolean))
        Me.buCancel.UseVisualStyleBackColor = True
        '
        'panOri
        '
        resources.ApplyResources(Me.panOri, "panOri")
        Me.panOri.Controls.Add(Me.tabOri)
        Me.panOri.Name = "panOri"
        Me.hlpProv.SetShowHelp(Me.panOri, CType(resources.GetObject("panOri.ShowHelp"), Boolean))
        Me.panOri.TabStop = False
        '
        'tabOri
        '
        resources.ApplyResources(Me.tabOri, "tabOri")
        Me.tabOri.Controls.Add(Me.txtFileName, 0, 0)
        Me.tabOri.Controls.Add(Me.labFileError, 1, 1)
        Me.tabOri.Controls.Add(Me.buBrowse, 2, 0)
        Me.tabOri.Controls.Add(Me.picFileError, 0, 1)
        Me.tabOri.Name = "tabOri"
        '
        'labFileError
        '
        resources.ApplyResources(Me.labFileError, "labFileError")
        Me.tabOri.SetColumnSpan(Me.labFileError, 2)
        Me.labFileError.Name = "labFileError"
        Me.hlpProv.SetShowHelp(Me.labFileError, CType(resources.GetObject("labFileError.ShowHelp"), Boolean))
        '
        'txtFileName
        '
        Me.tabOri.SetColumnSpan(Me.txtFileName, 2)
        resources.ApplyResources(Me.txtFileName, "txtFileName")
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtFileName, CType(resources.GetObject("txtFileName.ShowHelp"), Boolean))
        '
        'buBrowse
        '
        resources.ApplyResources(Me.buBrowse, "buBrowse")
        Me.buBrowse.Name = "buBrowse"
        Me.hlpProv.SetShowHelp(Me.buBrowse, CType(resources.GetObject("buBrowse.ShowHelp"), Boolean))
        Me.buBrowse.UseVisualStyleBackColor = True
        '
        'picFileError
        '
        resources.ApplyResources(Me.picFileError, "picFileError")
        Me.picFileError.Name = "picFileError"
        Me.picFileError.TabStop = False
        '
        'panPreview
        '
        Me.panPreview.Controls.Add(Me.tabPreview)
        resources.ApplyResources(Me.panPreview, "panPreview")
        Me.panPreview.Name = "panPreview"
        Me.hlpProv.SetShowHelp(Me.panPreview, CType(resources.GetObject("panPreview.ShowHelp"), Boolean))
        Me.panPreview.TabStop = False
        '
        'tabPreview
        '
        resources.ApplyResources(Me.tabPreview, "tabPreview")
        Me.tabPreview.Controls.Add(Me.labPreview, 0, 0)
        Me.tabPreview.Controls.Add(Me.tabFiltro, 0, 1)
        Me.tabPreview.Controls.Add(Me.grdPreview, 0, 2)
        Me.tabPreview.Name = "tabPreview"
        '
        'labPreview
        '
        resources.ApplyResources(Me.labPreview, "labPreview")
        Me.labPreview.Name = "labPreview"
        Me.hlpProv.SetShowHelp(Me.labPreview, CType(resources.GetObject("labPreview.ShowHelp"), Boolean))
        '
        'tabFiltro
        '
        resources.ApplyResources(Me.tabFiltro, "tabFiltro")
        Me.tabFiltro.FlipButtons = False
        Me.tabFiltro.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tabFiltro.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.pag01, Me.pag02})
        Me.tabFiltro.Name = "tabFiltro"
        Me.tabFiltro.RenderStyle = System.Windows.Forms.ToolStripRenderMode.System
        Me.tabFiltro.SelectedTab = Me.pag01
        Me.hlpProv.SetShowHelp(Me.tabFiltro, CType(resources.GetObject("tabFiltro.ShowHelp"), Boolean))
        Me.tabFiltro.UseVisualStyles = True
        '
        'pag01
        '
        Me.pag01.Checked = True
        Me.pag01.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.pag01.HotTextColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.pag01, "pag01")
        Me.pag01.IsSelected = True
        Me.pag01.Margin = New System.Windows.Forms.Padding(0)
        Me.pag01.Name = "pag01"
        Me.pag01.Padding = New System.Windows.Forms.Padding(0)
        Me.pag01.SelectedFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.pag01.SelectedTextColor = System.Drawing.SystemColors.ControlText
        '
        'pag02
        '
        Me.pag02.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.pag02.HotTextColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.pag02, "pag02")
        Me.pag02.IsSelected = False
        Me.pag02.Margin = New System.Windows.Forms.Padding(0)
        Me.pag02.Name = "pag02"
        Me.pag02.Padding = New System.Windows.Forms.Padding(0)
        Me.pag02.SelectedFont = New System.Drawing.Font("Tahoma", 8.25!)
        Me.pag02.SelectedTextColor = System.Drawing.SystemColors.ControlText
        '
        'grdPreview
        '
        Me.grdPreview.DataSource = Nothing
        resources.ApplyResources(Me.grdPreview, "grdPreview")
        Me.grdPreview.FullRowSelect = True
        Me.grdPreview.GridLines = True
        Me.grdPreview.HideSelection = False
        Me.grdPreview.MultiSelect = False
        Me.grdPreview.Name = "grdPreview"
        Me.grdPreview.OwnerDraw = True
        Me.grdPreview.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdPreview.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(241, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.grdPreview.ShowCommandMenuOnRightClick = True
        Me.grdPreview.ShowGroups = False
        Me.hlpProv.SetShowHelp(Me.grdPreview, CType(resources.GetObject("grdPreview.ShowHelp"), Boolean))
        Me.grdPreview.TintSortColumn = True
        Me.grdPreview.UseCompatibleStateImageBehavior = False
        Me.grdPreview.UseCustomSelectionColors = True
        Me.grdPreview.UseFiltering = True
        Me.grdPreview.View = System.Windows.Forms.View.Details
        '
        'panProgresso
        '
        resources.ApplyResources(Me.panProgresso, "panProgresso")
        Me.panProgresso.Controls.Add(Me.tabProgresso)
        Me.panProgresso.Name = "panProgresso"
        Me.hlpProv.SetShowHelp(Me.panProgresso, CType(resources.GetObject("panProgresso.ShowHelp"), Boolean))
        Me.panProgresso.TabStop = False
        '
        'tabProgresso
        '
        resources.ApplyResources(Me.tabProgresso, "tabProgresso")
        Me.tabProgresso.Controls.Add(Me.labProgresso, 0, 0)
        Me.tabProgresso.Controls.Add(Me.buDetail, 2, 2)
        Me.tabProgresso.Controls.Add(Me.buExportConfig, 1, 2)
        Me.tabProgresso.Controls.Add(Me.proProgresso, 0, 1)
        Me.tabProgresso.Name = "tabProgresso"
        Me.tabProgresso.SetColumnSpan(Me.proProgresso, 3)
        '
        'proProgresso
        '
        resources.ApplyResources(Me.proProgresso, "proProgresso")
        Me.proProgresso.Name = "proProgresso"
        Me.hlpProv.SetShowHelp(Me.proProgresso, CType(resources.GetObject("proProgresso.ShowHelp"), Boolean))
        '
        'labProgresso
        '
        resources.ApplyResources(Me.labProgresso, "labProgresso")
        Me.tabProgresso.SetColumnSpan(Me.labProgresso, 3)
        Me.labProgresso.Name = "labProgresso"
        Me.hlpProv.SetShowHelp(Me.labProgresso, CType(resources.GetObject("labProgresso.ShowHelp"), Boolean))
        '
        'buDetail
        '
        resources.ApplyResources(Me.buDetail, "buDetail")
        Me.buDetail.Name = "buDetail"
        Me.hlpProv.SetShowHelp(Me.buDetail, CType(resources.GetObject("buDetail.ShowHelp"), Boolean))
        Me.buDetail.UseVisualStyleBackColor = True
        '
        'buExportConfig
        '
        resources.ApplyResources(Me.buExportConfig, "buExportConfig")
        Me.buExportConfig.Name = "buExportConfig"
        Me.hlpProv.SetShowHelp(Me.buExportConfig, CType(resources.GetObject("buExportConfig.ShowHelp"), Boolean))
        Me.buExportConfig.UseVisualStyleBackColor = True
        '
        'panTitolo
        '
        Me.panTitolo.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panTitolo.Controls.Add(Me.labJunk)
        Me.panTitolo.Controls.Add(Me.picIco)
        resources.ApplyResources(Me.panTitolo, "panTitolo")
        Me.panTitolo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panTitolo.Name = "panTitolo"
        Me.hlpProv.SetShowHelp(Me.panTitolo, CType(resources.GetObject("panTitolo.ShowHelp"), Boolean))
        '
        'labJunk
        '
        Me.labJunk.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.labJunk, "labJunk")
        Me.labJunk.Name = "labJunk"
        Me.hlpProv.SetShowHelp(Me.labJunk, CType(resources.GetObject("labJunk.ShowHelp"), Boolean))
        '
        'picIco
        '
        Me.picIco.BackColor = System.Drawing.Color.Transparent
        Me.picIco.BackgroundImage = Global.Jallavik.Macchine.Core.Resources.Resources.exps32
        resources.ApplyResources(Me.picIco, "picIco")
        Me.picIco.Name = "picIco"
        Me.hlpProv.SetShowHelp(Me.picIco, CType(resources.GetObject("picIco.ShowHelp"), Boolean))
        Me.picIco.TabStop = False
        '
        'diaSave
        '
        resources.ApplyResources(Me.diaSave, "diaSave")
        '
        'buHelp
        '
        resources.ApplyResources(Me.buHelp, "buHelp")
        Me.buHelp.Name = "buHelp"
        Me.hlpProv.SetShowHelp(Me.buHelp, CType(resources.GetObject("buHelp.ShowHelp"), Boolean))
        Me.buHelp.UseVisualStyleBackColor = True
        '
        'panConsole
        '
        resources.ApplyResources(Me.panConsole, "panConsole")
        Me.panConsole.Controls.Add(Me.buHelp, 0, 0)
        Me.panConsole.Controls.Add(Me.buOk, 2, 0)
        Me.panConsole.Controls.Add(Me.buCancel, 3, 0)
        Me.panConsole.Name = "panConsole"
        '
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.Controls.Add(Me.panPreview, 0, 0)
        Me.panMain.Controls.Add(Me.panOri, 0, 1)
        Me.panMain.Controls.Add(Me.panProgresso, 0, 2)
        Me.panMain.Name = "panMain"
        '
        'frmExportNorma
        '
        Me.AcceptButton = Me.buOk
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.buCancel
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.panConsole)
        Me.Controls.Add(Me.panTitolo)
        Me.hlpProv.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.MaximizeBox = False
        Me.Name = "frmExportNorma"
        Me.hlpProv.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.panOri.ResumeLayout(False)
        Me.panOri.PerformLayout()
        Me.tabOri.ResumeLayout(False)
        Me.tabOri.PerformLayout()
        CType(Me.picFileError, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panPreview.ResumeLayout(False)
        Me.tabPreview.ResumeLayout(False)
        Me.tabPreview.PerformLayout()
        Me.tabFiltro.ResumeLayout(False)
        Me.tabFiltro.PerformLayout()
        CType(Me.grdPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panProgresso.ResumeLayout(False)
        Me.panProgresso.PerformLayout()
        Me.tabProgresso.ResumeLayout(False)
        Me.tabProgresso.PerformLayout()
        Me.panTitolo.ResumeLayout(False)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panConsole.ResumeLayout(False)
        Me.panMain.ResumeLayout(False)
        Me.panMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Protected WithEvents buOk As System.Windows.Forms.Button
    Protected WithEvents buCancel As System.Windows.Forms.Button
    Protected WithEvents panTitolo As System.Windows.Forms.Panel
    Protected WithEvents labJunk As System.Windows.Forms.Label
    Protected WithEvents picIco As System.Windows.Forms.PictureBox
    Friend WithEvents panOri As System.Windows.Forms.GroupBox
    Friend WithEvents panPreview As System.Windows.Forms.GroupBox
    Friend WithEvents panProgresso As System.Windows.Forms.GroupBox
    Friend WithEvents grdPreview As Jallavik.Framework.UI.List.ucDataListView
    Friend WithEvents labPreview As System.Windows.Forms.Label
    Friend WithEvents labFileError As System.Windows.Forms.Label
    Friend WithEvents txtFileName As System.Windows.Forms.TextBox
    Friend WithEvents buBrowse As System.Windows.Forms.Button
    Friend WithEvents buDetail As System.Windows.Forms.Button
    Friend WithEvents proProgresso As Jallavik.Framework.UI.ucCustomProgressBar
    Friend WithEvents labProgresso As System.Windows.Forms.Label
    Friend WithEvents diaSave As SaveFileDialog
    Protected WithEvents buHelp As Button
    Public WithEvents hlpProv As HelpProvider
    Friend WithEvents tabFiltro As Jallavik.Framework.UI.Tabs.TabStrip
    Friend WithEvents pag01 As Jallavik.Framework.UI.Tabs.TabStripButton
    Friend WithEvents pag02 As Jallavik.Framework.UI.Tabs.TabStripButton
    Friend WithEvents buExportConfig As Button
    Friend WithEvents panConsole As TableLayoutPanel
    Friend WithEvents panMain As TableLayoutPanel
    Friend WithEvents tabPreview As TableLayoutPanel
    Friend WithEvents tabOri As TableLayoutPanel
    Friend WithEvents picFileError As PictureBox
    Friend WithEvents tabProgresso As TableLayoutPanel
End Class
End Namespace
