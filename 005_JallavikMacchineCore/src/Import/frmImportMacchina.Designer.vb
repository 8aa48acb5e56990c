Namespace Import
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportMacchina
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
    'Può essere modificata tramite Progettazione Windows Form.  
    'Non modificarla con l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImportMacchina))
        Me.diaOpen = New System.Windows.Forms.OpenFileDialog()
        Me.panProgresso = New System.Windows.Forms.GroupBox()
        Me.tabProgresso = New System.Windows.Forms.TableLayoutPanel()
        Me.labProgresso = New System.Windows.Forms.Label()
        Me.cheSimulation = New System.Windows.Forms.CheckBox()
        Me.buDetail = New System.Windows.Forms.Button()
        Me.proProgresso = New Jallavik.Framework.UI.ucCustomProgressBar()
        Me.buImportConfig = New System.Windows.Forms.Button()
        Me.buHelp = New System.Windows.Forms.Button()
        Me.labAvvisoSimulato = New System.Windows.Forms.Label()
        Me.panTitolo = New System.Windows.Forms.Panel()
        Me.labJunk = New System.Windows.Forms.Label()
        Me.picIco = New System.Windows.Forms.PictureBox()
        Me.buOk = New System.Windows.Forms.Button()
        Me.labFileError = New System.Windows.Forms.Label()
        Me.labPreview = New System.Windows.Forms.Label()
        Me.txtFileName = New System.Windows.Forms.TextBox()
        Me.panOri = New System.Windows.Forms.GroupBox()
        Me.tabOri = New System.Windows.Forms.TableLayoutPanel()
        Me.picFileError = New System.Windows.Forms.PictureBox()
        Me.buBrowse = New System.Windows.Forms.Button()
        Me.panPreview = New System.Windows.Forms.GroupBox()
        Me.tabPreview = New System.Windows.Forms.TableLayoutPanel()
        Me.grdPreview = New Jallavik.Framework.UI.List.ucDataListView()
        Me.tabPreviewControls = New System.Windows.Forms.TableLayoutPanel()
        Me.buSubExpChoose = New System.Windows.Forms.Button()
        Me.buAll = New System.Windows.Forms.Button()
        Me.buCancel = New System.Windows.Forms.Button()
        Me.hlpProv = New System.Windows.Forms.HelpProvider()
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.panConsole = New System.Windows.Forms.TableLayoutPanel()
        Me.panProgresso.SuspendLayout()
        Me.tabProgresso.SuspendLayout()
        Me.panTitolo.SuspendLayout()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panOri.SuspendLayout()
        Me.tabOri.SuspendLayout()
        CType(Me.picFileError, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panPreview.SuspendLayout()
        Me.tabPreview.SuspendLayout()
        CType(Me.grdPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPreviewControls.SuspendLayout()
        Me.panMain.SuspendLayout()
        Me.panConsole.SuspendLayout()
        Me.SuspendLayout()
        '
        'diaOpen
        '
        resources.ApplyResources(Me.diaOpen, "diaOpen")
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
        Me.tabProgresso.Controls.Add(Me.cheSimulation, 0, 2)
        Me.tabProgresso.Controls.Add(Me.proProgresso, 0, 1)
        Me.tabProgresso.Name = "tabProgresso"
        '
        'labProgresso
        '
        resources.ApplyResources(Me.labProgresso, "labProgresso")
        Me.tabProgresso.SetColumnSpan(Me.labProgresso, 2)
        Me.labProgresso.Name = "labProgresso"
        Me.hlpProv.SetShowHelp(Me.labProgresso, CType(resources.GetObject("labProgresso.ShowHelp"), Boolean))
        '
        'cheSimulation
        '
        resources.ApplyResources(Me.cheSimulation, "cheSimulation")
        Me.cheSimulation.Name = "cheSimulation"
        Me.hlpProv.SetShowHelp(Me.cheSimulation, CType(resources.GetObject("cheSimulation.ShowHelp"), Boolean))
        Me.cheSimulation.UseVisualStyleBackColor = True
        '
        'buDetail
        '
        resources.ApplyResources(Me.buDetail, "buDetail")
        Me.buDetail.Name = "buDetail"
        Me.hlpProv.SetShowHelp(Me.buDetail, CType(resources.GetObject("buDetail.ShowHelp"), Boolean))
        Me.buDetail.UseVisualStyleBackColor = True
        '
        'proProgresso
        '
        Me.tabProgresso.SetColumnSpan(Me.proProgresso, 2)
        resources.ApplyResources(Me.proProgresso, "proProgresso")
        Me.proProgresso.Name = "proProgresso"
        Me.hlpProv.SetShowHelp(Me.proProgresso, CType(resources.GetObject("proProgresso.ShowHelp"), Boolean))
        '
        'buImportConfig
        '
        resources.ApplyResources(Me.buImportConfig, "buImportConfig")
        Me.buImportConfig.Name = "buImportConfig"
        Me.hlpProv.SetShowHelp(Me.buImportConfig, CType(resources.GetObject("buImportConfig.ShowHelp"), Boolean))
        Me.buImportConfig.UseVisualStyleBackColor = True
        '
        'buHelp
        '
        resources.ApplyResources(Me.buHelp, "buHelp")
        Me.buHelp.Name = "buHelp"
        Me.hlpProv.SetShowHelp(Me.buHelp, CType(resources.GetObject("buHelp.ShowHelp"), Boolean))
        Me.buHelp.UseVisualStyleBackColor = True
        '
        'labAvvisoSimulato
        '
        resources.ApplyResources(Me.labAvvisoSimulato, "labAvvisoSimulato")
        Me.labAvvisoSimulato.Name = "labAvvisoSimulato"
        Me.hlpProv.SetShowHelp(Me.labAvvisoSimulato, CType(resources.GetObject("labAvvisoSimulato.ShowHelp"), Boolean))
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
        Me.picIco.BackgroundImage = Global.Jallavik.Macchine.Core.Resources.Resources.imps32
        resources.ApplyResources(Me.picIco, "picIco")
        Me.picIco.Name = "picIco"
        Me.hlpProv.SetShowHelp(Me.picIco, CType(resources.GetObject("picIco.ShowHelp"), Boolean))
        Me.picIco.TabStop = False
        '
        'buOk
        '
        Me.buOk.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.buOk, "buOk")
        Me.buOk.Name = "buOk"
        Me.hlpProv.SetShowHelp(Me.buOk, CType(resources.GetObject("buOk.ShowHelp"), Boolean))
        Me.buOk.UseVisualStyleBackColor = True
        '
        'labFileError
        '
        resources.ApplyResources(Me.labFileError, "labFileError")
        Me.labFileError.Name = "labFileError"
        '
        'labPreview
        '
        resources.ApplyResources(Me.labPreview, "labPreview")
        Me.labPreview.Name = "labPreview"
        Me.hlpProv.SetShowHelp(Me.labPreview, CType(resources.GetObject("labPreview.ShowHelp"), Boolean))
        '
        'txtFileName
        '
        Me.tabOri.SetColumnSpan(Me.txtFileName, 2)
        resources.ApplyResources(Me.txtFileName, "txtFileName")
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.ReadOnly = True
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
        Me.tabOri.Controls.Add(Me.picFileError, 0, 1)
        Me.tabOri.Controls.Add(Me.txtFileName, 0, 0)
        Me.tabOri.Controls.Add(Me.buDetail, 2, 1)
        Me.tabOri.Controls.Add(Me.labFileError, 1, 1)
        Me.tabOri.Controls.Add(Me.buBrowse, 2, 0)
        Me.tabOri.Name = "tabOri"
        '
        'picFileError
        '
        resources.ApplyResources(Me.picFileError, "picFileError")
        Me.picFileError.Name = "picFileError"
        Me.hlpProv.SetShowHelp(Me.picFileError, CType(resources.GetObject("picFileError.ShowHelp"), Boolean))
        Me.picFileError.TabStop = False
        '
        'buBrowse
        '
        resources.ApplyResources(Me.buBrowse, "buBrowse")
        Me.buBrowse.Name = "buBrowse"
        Me.hlpProv.SetShowHelp(Me.buBrowse, CType(resources.GetObject("buBrowse.ShowHelp"), Boolean))
        Me.buBrowse.UseVisualStyleBackColor = True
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
        Me.tabPreview.Controls.Add(Me.labPreview, 0, 0)
        Me.tabPreview.Controls.Add(Me.grdPreview, 0, 1)
        Me.tabPreview.Controls.Add(Me.tabPreviewControls, 0, 2)
        resources.ApplyResources(Me.tabPreview, "tabPreview")
        Me.tabPreview.Name = "tabPreview"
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
        Me.tabPreviewControls.Controls.Add(Me.buAll, 3, 0)
        Me.tabPreviewControls.Controls.Add(Me.buImportConfig, 1, 0)
        Me.tabPreviewControls.Name = "tabPreviewControls"
        '
        'buSubExpChoose
        '
        resources.ApplyResources(Me.buSubExpChoose, "buSubExpChoose")
        Me.buSubExpChoose.Name = "buSubExpChoose"
        Me.hlpProv.SetShowHelp(Me.buSubExpChoose, CType(resources.GetObject("buSubExpChoose.ShowHelp"), Boolean))
        Me.buSubExpChoose.UseVisualStyleBackColor = True
        '
        'buAll
        '
        resources.ApplyResources(Me.buAll, "buAll")
        Me.buAll.Name = "buAll"
        Me.hlpProv.SetShowHelp(Me.buAll, CType(resources.GetObject("buAll.ShowHelp"), Boolean))
        Me.buAll.UseVisualStyleBackColor = True
        '
        'buCancel
        '
        Me.buCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.buCancel, "buCancel")
        Me.buCancel.Name = "buCancel"
        Me.hlpProv.SetShowHelp(Me.buCancel, CType(resources.GetObject("buCancel.ShowHelp"), Boolean))
        Me.buCancel.UseVisualStyleBackColor = True
        '
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.Controls.Add(Me.panOri, 0, 0)
        Me.panMain.Controls.Add(Me.panPreview, 0, 1)
        Me.panMain.Controls.Add(Me.panProgresso, 0, 2)
        Me.panMain.Name = "panMain"
        '
        'panConsole
        '
        resources.ApplyResources(Me.panConsole, "panConsole")
        Me.panConsole.Controls.Add(Me.buHelp, 0, 0)
        Me.panConsole.Controls.Add(Me.labAvvisoSimulato, 1, 0)
        Me.panConsole.Controls.Add(Me.buOk, 2, 0)
        Me.panConsole.Controls.Add(Me.buCancel, 3, 0)
        Me.panConsole.Name = "panConsole"
        '
        'frmImportMacchina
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
        Me.Name = "frmImportMacchina"
        Me.hlpProv.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.panProgresso.ResumeLayout(False)
        Me.panProgresso.PerformLayout()
        Me.tabProgresso.ResumeLayout(False)
        Me.tabProgresso.PerformLayout()
        Me.panTitolo.ResumeLayout(False)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panOri.ResumeLayout(False)
        Me.panOri.PerformLayout()
        Me.tabOri.ResumeLayout(False)
        Me.tabOri.PerformLayout()
        CType(Me.picFileError, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panPreview.ResumeLayout(False)
        Me.tabPreview.ResumeLayout(False)
        Me.tabPreview.PerformLayout()
        CType(Me.grdPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPreviewControls.ResumeLayout(False)
        Me.panMain.ResumeLayout(False)
        Me.panMain.PerformLayout()
        Me.panConsole.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents diaOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents panProgresso As System.Windows.Forms.GroupBox
    Friend WithEvents cheSimulation As System.Windows.Forms.CheckBox
    Friend WithEvents buDetail As System.Windows.Forms.Button
    Friend WithEvents proProgresso As Jallavik.Framework.UI.ucCustomProgressBar
    Friend WithEvents labProgresso As System.Windows.Forms.Label
    Protected WithEvents buHelp As System.Windows.Forms.Button
    Friend WithEvents labAvvisoSimulato As System.Windows.Forms.Label
    Protected WithEvents panTitolo As System.Windows.Forms.Panel
    Protected WithEvents labJunk As System.Windows.Forms.Label
    Protected WithEvents picIco As System.Windows.Forms.PictureBox
    Protected WithEvents buOk As System.Windows.Forms.Button
    Friend WithEvents labFileError As System.Windows.Forms.Label
    Friend WithEvents labPreview As System.Windows.Forms.Label
    Friend WithEvents txtFileName As System.Windows.Forms.TextBox
    Friend WithEvents panOri As System.Windows.Forms.GroupBox
    Friend WithEvents buBrowse As System.Windows.Forms.Button
    Friend WithEvents panPreview As System.Windows.Forms.GroupBox
    Friend WithEvents grdPreview As Jallavik.Framework.UI.List.ucDataListView
    Protected WithEvents buCancel As System.Windows.Forms.Button
    Public WithEvents hlpProv As System.Windows.Forms.HelpProvider
    Friend WithEvents buSubExpChoose As System.Windows.Forms.Button
    Friend WithEvents buAll As System.Windows.Forms.Button
    Friend WithEvents buImportConfig As System.Windows.Forms.Button
    Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents panConsole As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tabOri As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents picFileError As System.Windows.Forms.PictureBox
    Friend WithEvents tabPreview As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tabPreviewControls As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents tabProgresso As System.Windows.Forms.TableLayoutPanel
End Class
End Namespace
