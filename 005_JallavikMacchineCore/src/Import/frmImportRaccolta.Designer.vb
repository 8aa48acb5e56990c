Namespace Import
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportRaccolta
    Inherits System.Windows.Forms.Form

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
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImportRaccolta))
        Me.labProgresso = New System.Windows.Forms.Label()
        Me.buDetail = New System.Windows.Forms.Button()
        Me.txtFileName = New System.Windows.Forms.TextBox()
        Me.proProgresso = New Jallavik.Framework.UI.ucCustomProgressBar()
        Me.labFileError = New System.Windows.Forms.Label()
        Me.fraPreview = New System.Windows.Forms.GroupBox()
        Me.panPreview = New System.Windows.Forms.TableLayoutPanel()
        Me.labRaccolta = New System.Windows.Forms.Label()
        Me.comRaccolta = New Jallavik.Framework.UI.ComboBoxes.ucComboBox()
        Me.panProgresso = New System.Windows.Forms.TableLayoutPanel()
        Me.cheSimulation = New System.Windows.Forms.CheckBox()
        Me.panTitolo = New System.Windows.Forms.Panel()
        Me.labJunk = New System.Windows.Forms.Label()
        Me.picIco = New System.Windows.Forms.PictureBox()
        Me.fraProgresso = New System.Windows.Forms.GroupBox()
        Me.fraOri = New System.Windows.Forms.GroupBox()
        Me.panOri = New System.Windows.Forms.TableLayoutPanel()
        Me.buBrowse = New System.Windows.Forms.Button()
        Me.buHelp = New System.Windows.Forms.Button()
        Me.buCancel = New System.Windows.Forms.Button()
        Me.hlpProv = New System.Windows.Forms.HelpProvider()
        Me.buOk = New System.Windows.Forms.Button()
        Me.labAvvisoSimulato = New System.Windows.Forms.Label()
        Me.diaOpen = New System.Windows.Forms.OpenFileDialog()
        Me.buImportConfig = New System.Windows.Forms.Button()
        Me.fraPreview.SuspendLayout()
        Me.panPreview.SuspendLayout()
        Me.panProgresso.SuspendLayout()
        Me.panTitolo.SuspendLayout()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraProgresso.SuspendLayout()
        Me.fraOri.SuspendLayout()
        Me.panOri.SuspendLayout()
        Me.SuspendLayout()
        '
        'labProgresso
        '
        resources.ApplyResources(Me.labProgresso, "labProgresso")
        Me.labProgresso.BackColor = System.Drawing.Color.Transparent
        Me.panProgresso.SetColumnSpan(Me.labProgresso, 3)
        Me.labProgresso.Name = "labProgresso"
        Me.hlpProv.SetShowHelp(Me.labProgresso, CType(resources.GetObject("labProgresso.ShowHelp"), Boolean))
        '
        'buDetail
        '
        resources.ApplyResources(Me.buDetail, "buDetail")
        Me.buDetail.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.buDetail.Name = "buDetail"
        Me.hlpProv.SetShowHelp(Me.buDetail, CType(resources.GetObject("buDetail.ShowHelp"), Boolean))
        Me.buDetail.UseVisualStyleBackColor = True
        '
        'txtFileName
        '
        resources.ApplyResources(Me.txtFileName, "txtFileName")
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtFileName, CType(resources.GetObject("txtFileName.ShowHelp"), Boolean))
        '
        'proProgresso
        '
        Me.panProgresso.SetColumnSpan(Me.proProgresso, 3)
        resources.ApplyResources(Me.proProgresso, "proProgresso")
        Me.proProgresso.Name = "proProgresso"
        Me.hlpProv.SetShowHelp(Me.proProgresso, CType(resources.GetObject("proProgresso.ShowHelp"), Boolean))
        '
        'labFileError
        '
        resources.ApplyResources(Me.labFileError, "labFileError")
        Me.labFileError.BackColor = System.Drawing.Color.Transparent
        Me.panOri.SetColumnSpan(Me.labFileError, 2)
        Me.labFileError.Name = "labFileError"
        '
        'fraPreview
        '
        resources.ApplyResources(Me.fraPreview, "fraPreview")
        Me.fraPreview.Controls.Add(Me.panPreview)
        Me.fraPreview.Name = "fraPreview"
        Me.hlpProv.SetShowHelp(Me.fraPreview, CType(resources.GetObject("fraPreview.ShowHelp"), Boolean))
        Me.fraPreview.TabStop = False
        '
        'panPreview
        '
        resources.ApplyResources(Me.panPreview, "panPreview")
        Me.panPreview.Controls.Add(Me.labRaccolta, 0, 0)
        Me.panPreview.Controls.Add(Me.comRaccolta, 0, 1)
        Me.panPreview.Name = "panPreview"
        Me.hlpProv.SetShowHelp(Me.panPreview, CType(resources.GetObject("panPreview.ShowHelp"), Boolean))
        '
        'labRaccolta
        '
        resources.ApplyResources(Me.labRaccolta, "labRaccolta")
        Me.labRaccolta.BackColor = System.Drawing.Color.Transparent
        Me.labRaccolta.Name = "labRaccolta"
        Me.hlpProv.SetShowHelp(Me.labRaccolta, CType(resources.GetObject("labRaccolta.ShowHelp"), Boolean))
        '
        'comRaccolta
        '
        resources.ApplyResources(Me.comRaccolta, "comRaccolta")
        Me.comRaccolta.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.comRaccolta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comRaccolta.FormattingEnabled = True
        Me.comRaccolta.ImageList = Nothing
        Me.comRaccolta.Indent = 0
        Me.comRaccolta.Name = "comRaccolta"
        Me.hlpProv.SetShowHelp(Me.comRaccolta, CType(resources.GetObject("comRaccolta.ShowHelp"), Boolean))
        '
        'panProgresso
        '
        resources.ApplyResources(Me.panProgresso, "panProgresso")
        Me.panProgresso.Controls.Add(Me.buImportConfig, 1, 2)
        Me.panProgresso.Controls.Add(Me.buDetail, 2, 2)
        Me.panProgresso.Controls.Add(Me.cheSimulation, 0, 2)
        Me.panProgresso.Controls.Add(Me.labProgresso, 0, 0)
        Me.panProgresso.Controls.Add(Me.proProgresso, 0, 1)
        Me.panProgresso.Name = "panProgresso"
        Me.hlpProv.SetShowHelp(Me.panProgresso, CType(resources.GetObject("panProgresso.ShowHelp"), Boolean))
        '
        'cheSimulation
        '
        resources.ApplyResources(Me.cheSimulation, "cheSimulation")
        Me.cheSimulation.Name = "cheSimulation"
        Me.hlpProv.SetShowHelp(Me.cheSimulation, CType(resources.GetObject("cheSimulation.ShowHelp"), Boolean))
        Me.cheSimulation.UseVisualStyleBackColor = True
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
        resources.ApplyResources(Me.labJunk, "labJunk")
        Me.labJunk.BackColor = System.Drawing.Color.Transparent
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
        'fraProgresso
        '
        resources.ApplyResources(Me.fraProgresso, "fraProgresso")
        Me.fraProgresso.Controls.Add(Me.panProgresso)
        Me.fraProgresso.Name = "fraProgresso"
        Me.hlpProv.SetShowHelp(Me.fraProgresso, CType(resources.GetObject("fraProgresso.ShowHelp"), Boolean))
        Me.fraProgresso.TabStop = False
        '
        'fraOri
        '
        resources.ApplyResources(Me.fraOri, "fraOri")
        Me.fraOri.Controls.Add(Me.panOri)
        Me.fraOri.Name = "fraOri"
        Me.hlpProv.SetShowHelp(Me.fraOri, CType(resources.GetObject("fraOri.ShowHelp"), Boolean))
        Me.fraOri.TabStop = False
        '
        'panOri
        '
        resources.ApplyResources(Me.panOri, "panOri")
        Me.panOri.Controls.Add(Me.txtFileName, 0, 0)
        Me.panOri.Controls.Add(Me.labFileError, 0, 1)
        Me.panOri.Controls.Add(Me.buBrowse, 1, 0)
        Me.panOri.Name = "panOri"
        Me.hlpProv.SetShowHelp(Me.panOri, CType(resources.GetObject("panOri.ShowHelp"), Boolean))
        '
        'buBrowse
        '
        resources.ApplyResources(Me.buBrowse, "buBrowse")
        Me.buBrowse.Name = "buBrowse"
        Me.hlpProv.SetShowHelp(Me.buBrowse, CType(resources.GetObject("buBrowse.ShowHelp"), Boolean))
        Me.buBrowse.UseVisualStyleBackColor = True
        '
        'buHelp
        '
        resources.ApplyResources(Me.buHelp, "buHelp")
        Me.buHelp.Name = "buHelp"
        Me.hlpProv.SetShowHelp(Me.buHelp, CType(resources.GetObject("buHelp.ShowHelp"), Boolean))
        Me.buHelp.UseVisualStyleBackColor = True
        '
        'buCancel
        '
        resources.ApplyResources(Me.buCancel, "buCancel")
        Me.buCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.buCancel.Name = "buCancel"
        Me.hlpProv.SetShowHelp(Me.buCancel, CType(resources.GetObject("buCancel.ShowHelp"), Boolean))
        Me.buCancel.UseVisualStyleBackColor = True
        '
        'buOk
        '
        resources.ApplyResources(Me.buOk, "buOk")
        Me.buOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.buOk.Name = "buOk"
        Me.hlpProv.SetShowHelp(Me.buOk, CType(resources.GetObject("buOk.ShowHelp"), Boolean))
        Me.buOk.UseVisualStyleBackColor = True
        '
        'labAvvisoSimulato
        '
        resources.ApplyResources(Me.labAvvisoSimulato, "labAvvisoSimulato")
        Me.labAvvisoSimulato.Name = "labAvvisoSimulato"
        Me.hlpProv.SetShowHelp(Me.labAvvisoSimulato, CType(resources.GetObject("labAvvisoSimulato.ShowHelp"), Boolean))
        '
        'diaOpen
        '
        resources.ApplyResources(Me.diaOpen, "diaOpen")
        '
        'buImportConfig
        '
        resources.ApplyResources(Me.buImportConfig, "buImportConfig")
        Me.buImportConfig.Name = "buImportConfig"
        Me.hlpProv.SetShowHelp(Me.buImportConfig, CType(resources.GetObject("buImportConfig.ShowHelp"), Boolean))
        Me.buImportConfig.UseVisualStyleBackColor = True
        '
        'frmImportRaccolta
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panTitolo)
        Me.Controls.Add(Me.fraOri)
        Me.Controls.Add(Me.fraPreview)
        Me.Controls.Add(Me.fraProgresso)
        Me.Controls.Add(Me.buHelp)
        Me.Controls.Add(Me.buCancel)
        Me.Controls.Add(Me.buOk)
        Me.Controls.Add(Me.labAvvisoSimulato)
        Me.hlpProv.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.MaximizeBox = False
        Me.Name = "frmImportRaccolta"
        Me.hlpProv.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.fraPreview.ResumeLayout(False)
        Me.panPreview.ResumeLayout(False)
        Me.panPreview.PerformLayout()
        Me.panProgresso.ResumeLayout(False)
        Me.panProgresso.PerformLayout()
        Me.panTitolo.ResumeLayout(False)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraProgresso.ResumeLayout(False)
        Me.fraOri.ResumeLayout(False)
        Me.panOri.ResumeLayout(False)
        Me.panOri.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents labProgresso As System.Windows.Forms.Label
    Friend WithEvents panProgresso As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents buDetail As System.Windows.Forms.Button
    Public WithEvents hlpProv As System.Windows.Forms.HelpProvider
    Friend WithEvents proProgresso As Jallavik.Framework.UI.ucCustomProgressBar
    Friend WithEvents txtFileName As System.Windows.Forms.TextBox
    Friend WithEvents labFileError As System.Windows.Forms.Label
    Friend WithEvents panOri As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents buBrowse As System.Windows.Forms.Button
    Friend WithEvents fraPreview As System.Windows.Forms.GroupBox
    Friend WithEvents panPreview As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labRaccolta As System.Windows.Forms.Label
    Friend WithEvents comRaccolta As Global.Jallavik.Framework.UI.ComboBoxes.ucComboBox
    Protected WithEvents panTitolo As System.Windows.Forms.Panel
    Protected WithEvents labJunk As System.Windows.Forms.Label
    Protected WithEvents picIco As System.Windows.Forms.PictureBox
    Friend WithEvents fraProgresso As System.Windows.Forms.GroupBox
    Friend WithEvents fraOri As System.Windows.Forms.GroupBox
    Protected WithEvents buHelp As System.Windows.Forms.Button
    Protected WithEvents buCancel As System.Windows.Forms.Button
    Protected WithEvents buOk As System.Windows.Forms.Button
    Friend WithEvents diaOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cheSimulation As System.Windows.Forms.CheckBox
    Friend WithEvents labAvvisoSimulato As System.Windows.Forms.Label
    Friend WithEvents buImportConfig As System.Windows.Forms.Button
End Class
End Namespace
