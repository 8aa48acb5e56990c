Namespace Export
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExportMacchina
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExportMacchina))
        Me.buHelp = New System.Windows.Forms.Button()
        Me.proProgresso = New Jallavik.Framework.UI.ucCustomProgressBar()
        Me.panPreview = New System.Windows.Forms.GroupBox()
        Me.tabPreview = New System.Windows.Forms.TableLayoutPanel()
        Me.labPreview = New System.Windows.Forms.Label()
        Me.grdPreview = New Jallavik.Framework.UI.List.ucDataListView()
        Me.tabPreviewControls = New System.Windows.Forms.TableLayoutPanel()
        Me.buSubExpChoose = New System.Windows.Forms.Button()
        Me.labProgresso = New System.Windows.Forms.Label()
        Me.labJunk = New System.Windows.Forms.Label()
        Me.diaSave = New System.Windows.Forms.SaveFileDialog()
        Me.picIco = New System.Windows.Forms.PictureBox()
        Me.buDetail = New System.Windows.Forms.Button()
        Me.panOri = New System.Windows.Forms.GroupBox()
        Me.tabOri = New System.Windows.Forms.TableLayoutPanel()
        Me.txtFileName = New System.Windows.Forms.TextBox()
        Me.labFileError = New System.Windows.Forms.Label()
        Me.buBrowse = New System.Windows.Forms.Button()
        Me.picFileError = New System.Windows.Forms.PictureBox()
        Me.panProgresso = New System.Windows.Forms.GroupBox()
        Me.tabProgresso = New System.Windows.Forms.TableLayoutPanel()
        Me.buExportConfig = New System.Windows.Forms.Button()
        Me.buCancel = New System.Windows.Forms.Button()
        Me.hlpProv = New System.Windows.Forms.HelpProvider()
        Me.panTitolo = New System.Windows.Forms.Panel()
        Me.buOk = New System.Windows.Forms.Button()
        Me.panConsole = New System.Windows.Forms.TableLayoutPanel()
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.panPreview.SuspendLayout()
        Me.tabPreview.SuspendLayout()
        CType(Me.grdPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPreviewControls.SuspendLayout()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panOri.SuspendLayout()
        Me.tabOri.SuspendLayout()
        CType(Me.picFileError, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panProgresso.SuspendLayout()
        Me.tabProgresso.SuspendLayout()
        Me.panTitolo.SuspendLayout()
        Me.panConsole.SuspendLayout()
        Me.panMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'buHelp
        '
        resources.ApplyResources(Me.buHelp, "buHelp")
        Me.buHelp.Name = "buHelp"
        Me.hlpProv.SetShowHelp(Me.buHelp, CType(resources.GetObject("buHelp.ShowHelp"), Boolean))
        Me.buHelp.UseVisualStyleBackColor = True
        '
        'proProgresso
        '
        Me.tabProgresso.SetColumnSpan(Me.proProgresso, 2)
        resources.ApplyResources(Me.proProgresso, "proProgresso")
        Me.proProgresso.Name = "proProgresso"
        Me.hlpProv.SetShowHelp(Me.proProgresso, CType(resources.GetObject("proProgresso.ShowHelp"), Boolean))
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
        Me.tabPreview.Controls.Add(Me.grdPreview, 0, 1)
        Me.tabPreview.Controls.Add(Me.tabPreviewControls, 0, 2)
        Me.tabPreview.Name = "tabPreview"
        '
        'labPreview
        '
        resources.ApplyResources(Me.labPreview, "labPreview")
        Me.labPreview.Name = "labPreview"
        Me.hlpProv.SetShowHelp(Me.labPreview, CType(resources.GetObject("labPreview.ShowHelp"), Boolean))
        '
        'grdPreview
        '
        Me.grdPreview.BorderStyle = System.Windows.Forms.BorderStyle.None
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
        'tabPreviewControls
        '
        resources.ApplyResources(Me.tabPreviewControls, "tabPreviewControls")
        Me.tabPreviewControls.Controls.Add(Me.buSubExpChoose, 0, 0)
        Me.tabPreviewControls.Controls.Add(Me.buExportConfig, 1, 0)
        Me.tabPreviewControls.Name = "tabPreviewControls"
        '
        'buSubExpChoose
        '
        resources.ApplyResources(Me.buSubExpChoose, "buSubExpChoose")
        Me.buSubExpChoose.Name = "buSubExpChoose"
        Me.hlpProv.SetShowHelp(Me.buSubExpChoose, CType(resources.GetObject("buSubExpChoose.ShowHelp"), Boolean))
        Me.buSubExpChoose.UseVisualStyleBackColor = True
        '
        'labProgresso
        '
        resources.ApplyResources(Me.labProgresso, "labProgresso")
        Me.tabProgresso.SetColumnSpan(Me.labProgresso, 2)
        Me.labProgresso.Name = "labProgresso"
        Me.hlpProv.SetShowHelp(Me.labProgresso, CType(resources.GetObject("labProgresso.ShowHelp"), Boolean))
        '
        'labJunk
        '
        Me.labJunk.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.labJunk, "labJunk")
        Me.labJunk.Name = "labJunk"
        Me.hlpProv.SetShowHelp(Me.labJunk, CType(resources.GetObject("labJunk.ShowHelp"), Boolean))
        '
        'diaSave
        '
        resources.ApplyResources(Me.diaSave, "diaSave")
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
        'buDetail
        '
        resources.ApplyResources(Me.buDetail, "buDetail")
        Me.buDetail.Name = "buDetail"
        Me.hlpProv.SetShowHelp(Me.buDetail, CType(resources.GetObject("buDetail.ShowHelp"), Boolean))
        Me.buDetail.UseVisualStyleBackColor = True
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
        Me.tabOri.SetColumnSpan(Me.txtFileName, 2)
        '
        'txtFileName
        '
        resources.ApplyResources(Me.txtFileName, "txtFileName")
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtFileName, CType(resources.GetObject("txtFileName.ShowHelp"), Boolean))
        '
        'labFileError
        '
        resources.ApplyResources(Me.labFileError, "labFileError")
        Me.tabOri.SetColumnSpan(Me.labFileError, 2)
        Me.labFileError.Name = "labFileError"
        Me.hlpProv.SetShowHelp(Me.labFileError, CType(resources.GetObject("labFileError.ShowHelp"), Boolean))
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
        Me.tabProgresso.Controls.Add(Me.buDetail, 1, 2)
        Me.tabProgresso.Controls.Add(Me.proProgresso, 0, 1)
        Me.tabProgresso.Name = "tabProgresso"
        '
        'buExportConfig
        '
        resources.ApplyResources(Me.buExportConfig, "buExportConfig")
        Me.buExportConfig.Name = "buExportConfig"
        Me.hlpProv.SetShowHelp(Me.buExportConfig, CType(resources.GetObject("buExportConfig.ShowHelp"), Boolean))
        Me.buExportConfig.UseVisualStyleBackColor = True
        '
        'buCancel
        '
        resources.ApplyResources(Me.buCancel, "buCancel")
        Me.buCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.buCancel.Name = "buCancel"
        Me.hlpProv.SetShowHelp(Me.buCancel, CType(resources.GetObject("buCancel.ShowHelp"), Boolean))
        Me.buCancel.UseVisualStyleBackColor = True
        '
        'hlpProv
        '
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
        'buOk
        '
        resources.ApplyResources(Me.buOk, "buOk")
        Me.buOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.buOk.Name = "buOk"
        Me.hlpProv.SetShowHelp(Me.buOk, CType(resources.GetObject("buOk.ShowHelp"), Boolean))
        Me.buOk.UseVisualStyleBackColor = True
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
        'frmExportMacchina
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
        Me.Name = "frmExportMacchina"
        Me.hlpProv.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.panPreview.ResumeLayout(False)
        Me.tabPreview.ResumeLayout(False)
        Me.tabPreview.PerformLayout()
        CType(Me.grdPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPreviewControls.ResumeLayout(False)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panOri.ResumeLayout(False)
        Me.panOri.PerformLayout()
        Me.tabOri.ResumeLayout(False)
        Me.tabOri.PerformLayout()
        CType(Me.picFileError, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panProgresso.ResumeLayout(False)
        Me.panProgresso.PerformLayout()
        Me.tabProgresso.ResumeLayout(False)
        Me.tabProgresso.PerformLayout()
        Me.panTitolo.ResumeLayout(False)
        Me.panConsole.ResumeLayout(False)
        Me.panMain.ResumeLayout(False)
        Me.panMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Protected WithEvents buHelp As System.Windows.Forms.Button
    Friend WithEvents proProgresso As Jallavik.Framework.UI.ucCustomProgressBar
    Friend WithEvents panPreview As System.Windows.Forms.GroupBox
    Friend WithEvents grdPreview As Jallavik.Framework.UI.List.ucDataListView
    Friend WithEvents labPreview As System.Windows.Forms.Label
    Friend WithEvents labProgresso As System.Windows.Forms.Label
    Protected WithEvents labJunk As System.Windows.Forms.Label
    Friend WithEvents diaSave As System.Windows.Forms.SaveFileDialog
    Protected WithEvents picIco As System.Windows.Forms.PictureBox
    Friend WithEvents buDetail As System.Windows.Forms.Button
    Friend WithEvents panOri As System.Windows.Forms.GroupBox
    Friend WithEvents labFileError As System.Windows.Forms.Label
    Friend WithEvents txtFileName As System.Windows.Forms.TextBox
    Friend WithEvents buBrowse As System.Windows.Forms.Button
    Friend WithEvents panProgresso As System.Windows.Forms.GroupBox
    Protected WithEvents buCancel As System.Windows.Forms.Button
    Public WithEvents hlpProv As System.Windows.Forms.HelpProvider
    Protected WithEvents panTitolo As System.Windows.Forms.Panel
    Protected WithEvents buOk As System.Windows.Forms.Button
    Friend WithEvents buSubExpChoose As System.Windows.Forms.Button
    Friend WithEvents buExportConfig As System.Windows.Forms.Button
    Friend WithEvents panConsole As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tabPreview As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tabPreviewControls As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tabOri As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents picFileError As System.Windows.Forms.PictureBox
    Friend WithEvents tabProgresso As System.Windows.Forms.TableLayoutPanel
End Class
End Namespace
