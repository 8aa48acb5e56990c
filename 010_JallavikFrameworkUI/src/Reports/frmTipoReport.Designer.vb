Namespace Reports
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTipoReport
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTipoReport))
        Me.panP1 = New System.Windows.Forms.TableLayoutPanel()
        Me.panPreview = New Jallavik.Framework.UI.ucStylePanel()
        Me.txtTitolo = New System.Windows.Forms.Label()
        Me.txtDS = New System.Windows.Forms.TextBox()
        Me.comTitolo = New System.Windows.Forms.ComboBox()
        Me.labDS = New System.Windows.Forms.Label()
        Me.panPreviewNav = New System.Windows.Forms.TableLayoutPanel()
        Me.picPreviewBack = New System.Windows.Forms.PictureBox()
        Me.labPreviewOrdine = New System.Windows.Forms.Label()
        Me.picPreviewNext = New System.Windows.Forms.PictureBox()
        Me.buOk = New System.Windows.Forms.Button()
        Me.buAdd = New System.Windows.Forms.Button()
        Me.buCancel = New System.Windows.Forms.Button()
        Me.panTitolo = New System.Windows.Forms.Panel()
        Me.labJunk = New System.Windows.Forms.Label()
        Me.picIco = New System.Windows.Forms.PictureBox()
        Me.diaOpenDLL = New System.Windows.Forms.OpenFileDialog()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.panConsole = New System.Windows.Forms.TableLayoutPanel()
        Me.buHelp = New System.Windows.Forms.Button()
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.tabFilter = New Jallavik.Framework.UI.Tabs.TabStrip()
        Me.P01 = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.P02 = New Jallavik.Framework.UI.Tabs.TabStripButton()
        Me.hlpProv = New System.Windows.Forms.HelpProvider()
        Me.bsTipoReport = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsTipoReportPreview = New System.Windows.Forms.BindingSource(Me.components)
        Me.panP1.SuspendLayout()
        Me.panPreviewNav.SuspendLayout()
        CType(Me.picPreviewBack, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPreviewNext, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panTitolo.SuspendLayout()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panConsole.SuspendLayout()
        Me.panMain.SuspendLayout()
        Me.tabFilter.SuspendLayout()
        CType(Me.bsTipoReport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsTipoReportPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panP1
        '
        resources.ApplyResources(Me.panP1, "panP1")
        Me.panP1.Controls.Add(Me.panPreview, 1, 3)
        Me.panP1.Controls.Add(Me.txtTitolo, 0, 0)
        Me.panP1.Controls.Add(Me.txtDS, 0, 3)
        Me.panP1.Controls.Add(Me.comTitolo, 0, 1)
        Me.panP1.Controls.Add(Me.labDS, 0, 2)
        Me.panP1.Controls.Add(Me.panPreviewNav, 1, 4)
        Me.panP1.Name = "panP1"
        Me.hlpProv.SetShowHelp(Me.panP1, CType(resources.GetObject("panP1.ShowHelp"), Boolean))
        '
        'panPreview
        '
        resources.ApplyResources(Me.panPreview, "panPreview")
        Me.panPreview.Name = "panPreview"
        Me.hlpProv.SetShowHelp(Me.panPreview, CType(resources.GetObject("panPreview.ShowHelp"), Boolean))
        '
        'txtTitolo
        '
        resources.ApplyResources(Me.txtTitolo, "txtTitolo")
        Me.panP1.SetColumnSpan(Me.txtTitolo, 2)
        Me.txtTitolo.Name = "txtTitolo"
        Me.hlpProv.SetShowHelp(Me.txtTitolo, CType(resources.GetObject("txtTitolo.ShowHelp"), Boolean))
        '
        'txtDS
        '
        resources.ApplyResources(Me.txtDS, "txtDS")
        Me.txtDS.Name = "txtDS"
        Me.txtDS.ReadOnly = True
        Me.panP1.SetRowSpan(Me.txtDS, 2)
        Me.hlpProv.SetShowHelp(Me.txtDS, CType(resources.GetObject("txtDS.ShowHelp"), Boolean))
        '
        'comTitolo
        '
        Me.panP1.SetColumnSpan(Me.comTitolo, 2)
        Me.comTitolo.DisplayMember = "rptSchedaRifiutooMod03"
        resources.ApplyResources(Me.comTitolo, "comTitolo")
        Me.comTitolo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comTitolo.DropDownWidth = 400
        Me.comTitolo.FormattingEnabled = True
        Me.comTitolo.Name = "comTitolo"
        Me.hlpProv.SetShowHelp(Me.comTitolo, CType(resources.GetObject("comTitolo.ShowHelp"), Boolean))
        Me.comTitolo.ValueMember = "rptSchedaRifiutooMod03"
        '
        'labDS
        '
        resources.ApplyResources(Me.labDS, "labDS")
        Me.panP1.SetColumnSpan(Me.labDS, 2)
        Me.labDS.Name = "labDS"
        Me.hlpProv.SetShowHelp(Me.labDS, CType(resources.GetObject("labDS.ShowHelp"), Boolean))
        '
        'panPreviewNav
        '
        resources.ApplyResources(Me.panPreviewNav, "panPreviewNav")
        Me.panPreviewNav.Controls.Add(Me.picPreviewBack, 1, 0)
        Me.panPreviewNav.Controls.Add(Me.labPreviewOrdine, 2, 0)
        Me.panPreviewNav.Controls.Add(Me.picPreviewNext, 3, 0)
        Me.panPreviewNav.Name = "panPreviewNav"
        Me.hlpProv.SetShowHelp(Me.panPreviewNav, CType(resources.GetObject("panPreviewNav.ShowHelp"), Boolean))
        '
        'picPreviewBack
        '
        Me.picPreviewBack.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.picPreviewBack, "picPreviewBack")
        Me.picPreviewBack.Image = My.Resources.Resources.buPreviouss16
        Me.picPreviewBack.Name = "picPreviewBack"
        Me.hlpProv.SetShowHelp(Me.picPreviewBack, CType(resources.GetObject("picPreviewBack.ShowHelp"), Boolean))
        Me.picPreviewBack.TabStop = False
        '
        'labPreviewOrdine
        '
        resources.ApplyResources(Me.labPreviewOrdine, "labPreviewOrdine")
        Me.labPreviewOrdine.Name = "labPreviewOrdine"
        Me.hlpProv.SetShowHelp(Me.labPreviewOrdine, CType(resources.GetObject("labPreviewOrdine.ShowHelp"), Boolean))
        '
        'picPreviewNext
        '
        Me.picPreviewNext.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.picPreviewNext, "picPreviewNext")
        Me.picPreviewNext.Image = My.Resources.Resources.buNexts16
        Me.picPreviewNext.Name = "picPreviewNext"
        Me.hlpProv.SetShowHelp(Me.picPreviewNext, CType(resources.GetObject("picPreviewNext.ShowHelp"), Boolean))
        Me.picPreviewNext.TabStop = False
        '
        'buOk
        '
        Me.buOk.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.buOk, "buOk")
        Me.buOk.Name = "buOk"
        Me.hlpProv.SetShowHelp(Me.buOk, CType(resources.GetObject("buOk.ShowHelp"), Boolean))
        Me.buOk.UseVisualStyleBackColor = True
        '
        'buAdd
        '
        resources.ApplyResources(Me.buAdd, "buAdd")
        Me.buAdd.Name = "buAdd"
        Me.hlpProv.SetShowHelp(Me.buAdd, CType(resources.GetObject("buAdd.ShowHelp"), Boolean))
        Me.buAdd.UseVisualStyleBackColor = True
        '
        'buCancel
        '
        Me.buCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.buCancel, "buCancel")
        Me.buCancel.Name = "buCancel"
        Me.hlpProv.SetShowHelp(Me.buCancel, CType(resources.GetObject("buCancel.ShowHelp"), Boolean))
        Me.buCancel.UseVisualStyleBackColor = True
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
        resources.ApplyResources(Me.picIco, "picIco")
        Me.picIco.Name = "picIco"
        Me.hlpProv.SetShowHelp(Me.picIco, CType(resources.GetObject("picIco.ShowHelp"), Boolean))
        Me.picIco.TabStop = False
        '
        'diaOpenDLL
        '
        resources.ApplyResources(Me.diaOpenDLL, "diaOpenDLL")
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.hlpProv.SetShowHelp(Me.Label1, CType(resources.GetObject("Label1.ShowHelp"), Boolean))
        '
        'panConsole
        '
        resources.ApplyResources(Me.panConsole, "panConsole")
        Me.panConsole.Controls.Add(Me.buHelp, 0, 3)
        Me.panConsole.Controls.Add(Me.buOk, 0, 0)
        Me.panConsole.Controls.Add(Me.Label1, 0, 2)
        Me.panConsole.Controls.Add(Me.buCancel, 0, 1)
        Me.panConsole.Controls.Add(Me.buAdd, 0, 4)
        Me.panConsole.Name = "panConsole"
        Me.hlpProv.SetShowHelp(Me.panConsole, CType(resources.GetObject("panConsole.ShowHelp"), Boolean))
        '
        'buHelp
        '
        resources.ApplyResources(Me.buHelp, "buHelp")
        Me.buHelp.Name = "buHelp"
        Me.hlpProv.SetShowHelp(Me.buHelp, CType(resources.GetObject("buHelp.ShowHelp"), Boolean))
        Me.buHelp.UseVisualStyleBackColor = True
        '
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.Controls.Add(Me.panP1, 0, 1)
        Me.panMain.Name = "panMain"
        Me.hlpProv.SetShowHelp(Me.panMain, CType(resources.GetObject("panMain.ShowHelp"), Boolean))
        '
        'tabFilter
        '
        Me.tabFilter.FlipButtons = False
        Me.tabFilter.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.tabFilter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P01, Me.P02})
        resources.ApplyResources(Me.tabFilter, "tabFilter")
        Me.tabFilter.Name = "tabFilter"
        Me.tabFilter.RenderStyle = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
        Me.tabFilter.SelectedTab = Me.P01
        Me.tabFilter.UseVisualStyles = True
        '
        'P01
        '
        Me.P01.Checked = True
        Me.P01.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.P01.HotTextColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.P01, "P01")
        Me.P01.IsSelected = True
        Me.P01.Margin = New System.Windows.Forms.Padding(0)
        Me.P01.Name = "P01"
        Me.P01.Padding = New System.Windows.Forms.Padding(0)
        Me.P01.SelectedFont = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.P01.SelectedTextColor = System.Drawing.SystemColors.ControlText
        '
        'P02
        '
        Me.P02.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.P02.HotTextColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.P02, "P02")
        Me.P02.IsSelected = False
        Me.P02.Margin = New System.Windows.Forms.Padding(0)
        Me.P02.Name = "P02"
        Me.P02.Padding = New System.Windows.Forms.Padding(0)
        Me.P02.SelectedFont = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.P02.SelectedTextColor = System.Drawing.SystemColors.ControlText
        '
        'frmTipoReport
        '
        Me.AcceptButton = Me.buOk
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.buCancel
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.tabFilter)
        Me.Controls.Add(Me.panConsole)
        Me.Controls.Add(Me.panTitolo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTipoReport"
        Me.hlpProv.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.panP1.ResumeLayout(False)
        Me.panP1.PerformLayout()
        Me.panPreviewNav.ResumeLayout(False)
        Me.panPreviewNav.PerformLayout()
        CType(Me.picPreviewBack, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPreviewNext, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panTitolo.ResumeLayout(False)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panConsole.ResumeLayout(False)
        Me.panConsole.PerformLayout()
        Me.panMain.ResumeLayout(False)
        Me.tabFilter.ResumeLayout(False)
        Me.tabFilter.PerformLayout()
        CType(Me.bsTipoReport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsTipoReportPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picIco As System.Windows.Forms.PictureBox
    Friend WithEvents labJunk As System.Windows.Forms.Label
    Friend WithEvents panTitolo As System.Windows.Forms.Panel
    Friend WithEvents txtDS As System.Windows.Forms.TextBox
    Friend WithEvents labDS As System.Windows.Forms.Label
    Friend WithEvents txtTitolo As System.Windows.Forms.Label
    Friend WithEvents comTitolo As System.Windows.Forms.ComboBox
    Protected WithEvents buOk As System.Windows.Forms.Button
    Protected WithEvents buAdd As System.Windows.Forms.Button
    Protected WithEvents buCancel As System.Windows.Forms.Button
    Friend WithEvents bsTipoReport As System.Windows.Forms.BindingSource
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents diaOpenDLL As System.Windows.Forms.OpenFileDialog
    Friend WithEvents panP1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents panPreview As Jallavik.Framework.UI.ucStylePanel
    Friend WithEvents panConsole As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents buHelp As System.Windows.Forms.Button
    Friend WithEvents hlpProv As System.Windows.Forms.HelpProvider
    Friend WithEvents bsTipoReportPreview As System.Windows.Forms.BindingSource
    Friend WithEvents panPreviewNav As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labPreviewOrdine As System.Windows.Forms.Label
    Friend WithEvents picPreviewBack As System.Windows.Forms.PictureBox
    Friend WithEvents picPreviewNext As System.Windows.Forms.PictureBox
    Friend WithEvents tabFilter As Tabs.TabStrip
    Friend WithEvents P01 As Tabs.TabStripButton
    Friend WithEvents P02 As Tabs.TabStripButton
End Class
End Namespace
