Namespace Jallavik.Framework.UI.Reports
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTipoReport))
        Me.T1 = New System.Windows.Forms.TabControl
        Me.P1 = New System.Windows.Forms.TabPage
        Me.panP1 = New System.Windows.Forms.TableLayoutPanel
        Me.panPreview = New Jallavik.Framework.UI.ucStylePanel
        Me.txtTitolo = New System.Windows.Forms.Label
        Me.txtDS = New System.Windows.Forms.TextBox
        Me.comTitolo = New System.Windows.Forms.ComboBox
        Me.labDS = New System.Windows.Forms.Label
        Me.P2 = New System.Windows.Forms.TabPage
        Me.panP2 = New System.Windows.Forms.TableLayoutPanel
        Me.labTitoloPers = New System.Windows.Forms.Label
        Me.txtDSPers = New System.Windows.Forms.TextBox
        Me.comTitoloPers = New System.Windows.Forms.ComboBox
        Me.labDSPers = New System.Windows.Forms.Label
        Me.panPreviewPers = New Jallavik.Framework.UI.ucStylePanel
        Me.buOk = New System.Windows.Forms.Button
        Me.buAdd = New System.Windows.Forms.Button
        Me.buCancel = New System.Windows.Forms.Button
        Me.panTitolo = New System.Windows.Forms.Panel
        Me.labJunk = New System.Windows.Forms.Label
        Me.picIco = New System.Windows.Forms.PictureBox
        Me.bsTipoReport = New System.Windows.Forms.BindingSource(Me.components)
        Me.bsTipoReportPers = New System.Windows.Forms.BindingSource(Me.components)
        Me.diaOpenDLL = New System.Windows.Forms.OpenFileDialog
        Me.Label1 = New System.Windows.Forms.Label
        Me.panConsole = New System.Windows.Forms.TableLayoutPanel
        Me.buHelp = New System.Windows.Forms.Button
        Me.panMain = New System.Windows.Forms.TableLayoutPanel
        Me.hlpProv = New System.Windows.Forms.HelpProvider
        Me.T1.SuspendLayout()
        Me.P1.SuspendLayout()
        Me.panP1.SuspendLayout()
        Me.P2.SuspendLayout()
        Me.panP2.SuspendLayout()
        Me.panTitolo.SuspendLayout()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsTipoReport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsTipoReportPers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panConsole.SuspendLayout()
        Me.panMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'T1
        '
        resources.ApplyResources(Me.T1, "T1")
        Me.T1.Controls.Add(Me.P1)
        Me.T1.Controls.Add(Me.P2)
        Me.hlpProv.SetHelpKeyword(Me.T1, resources.GetString("T1.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.T1, CType(resources.GetObject("T1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.T1, resources.GetString("T1.HelpString"))
        Me.T1.Name = "T1"
        Me.T1.SelectedIndex = 0
        '
        'P1
        '
        resources.ApplyResources(Me.P1, "P1")
        Me.P1.Controls.Add(Me.panP1)
        Me.hlpProv.SetHelpKeyword(Me.P1, resources.GetString("P1.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.P1, CType(resources.GetObject("P1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.P1, resources.GetString("P1.HelpString"))
        Me.P1.ImageKey = Global.Jallavik.Framework.Localisation.mDummy.Link_3
        Me.P1.Name = "P1"
        Me.P1.ToolTipText = Global.Jallavik.Framework.Localisation.mDummy.Link_3
        Me.P1.UseVisualStyleBackColor = True
        '
        'panP1
        '
        resources.ApplyResources(Me.panP1, "panP1")
        Me.panP1.Controls.Add(Me.panPreview, 1, 3)
        Me.panP1.Controls.Add(Me.txtTitolo, 0, 0)
        Me.panP1.Controls.Add(Me.txtDS, 0, 3)
        Me.panP1.Controls.Add(Me.comTitolo, 0, 1)
        Me.panP1.Controls.Add(Me.labDS, 0, 2)
        Me.hlpProv.SetHelpKeyword(Me.panP1, resources.GetString("panP1.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.panP1, CType(resources.GetObject("panP1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.panP1, resources.GetString("panP1.HelpString"))
        Me.panP1.Name = "panP1"
        '
        'panPreview
        '
        resources.ApplyResources(Me.panPreview, "panPreview")
        Me.panPreview.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.hlpProv.SetHelpKeyword(Me.panPreview, resources.GetString("panPreview.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.panPreview, CType(resources.GetObject("panPreview.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.panPreview, resources.GetString("panPreview.HelpString"))
        Me.panPreview.Name = "panPreview"
        '
        'txtTitolo
        '
        resources.ApplyResources(Me.txtTitolo, "txtTitolo")
        Me.panP1.SetColumnSpan(Me.txtTitolo, 2)
        Me.hlpProv.SetHelpKeyword(Me.txtTitolo, resources.GetString("txtTitolo.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.txtTitolo, CType(resources.GetObject("txtTitolo.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.txtTitolo, resources.GetString("txtTitolo.HelpString"))
        Me.txtTitolo.ImageKey = Global.Jallavik.Framework.Localisation.mDummy.Link_3
        Me.txtTitolo.Name = "txtTitolo"
        '
        'txtDS
        '
        resources.ApplyResources(Me.txtDS, "txtDS")
        Me.hlpProv.SetHelpKeyword(Me.txtDS, resources.GetString("txtDS.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.txtDS, CType(resources.GetObject("txtDS.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.txtDS, resources.GetString("txtDS.HelpString"))
        Me.txtDS.Name = "txtDS"
        Me.txtDS.ReadOnly = True
        '
        'comTitolo
        '
        resources.ApplyResources(Me.comTitolo, "comTitolo")
        Me.panP1.SetColumnSpan(Me.comTitolo, 2)
        Me.comTitolo.DisplayMember = "rptSchedaRifiutooMod03"
        Me.comTitolo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comTitolo.DropDownWidth = 400
        Me.comTitolo.FormattingEnabled = True
        Me.hlpProv.SetHelpKeyword(Me.comTitolo, resources.GetString("comTitolo.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.comTitolo, CType(resources.GetObject("comTitolo.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.comTitolo, resources.GetString("comTitolo.HelpString"))
        Me.comTitolo.Name = "comTitolo"
        Me.comTitolo.ValueMember = "rptSchedaRifiutooMod03"
        '
        'labDS
        '
        resources.ApplyResources(Me.labDS, "labDS")
        Me.panP1.SetColumnSpan(Me.labDS, 2)
        Me.hlpProv.SetHelpKeyword(Me.labDS, resources.GetString("labDS.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.labDS, CType(resources.GetObject("labDS.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.labDS, resources.GetString("labDS.HelpString"))
        Me.labDS.ImageKey = Global.Jallavik.Framework.Localisation.mDummy.Link_3
        Me.labDS.Name = "labDS"
        '
        'P2
        '
        resources.ApplyResources(Me.P2, "P2")
        Me.P2.Controls.Add(Me.panP2)
        Me.hlpProv.SetHelpKeyword(Me.P2, resources.GetString("P2.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.P2, CType(resources.GetObject("P2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.P2, resources.GetString("P2.HelpString"))
        Me.P2.ImageKey = Global.Jallavik.Framework.Localisation.mDummy.Link_3
        Me.P2.Name = "P2"
        Me.P2.ToolTipText = Global.Jallavik.Framework.Localisation.mDummy.Link_3
        Me.P2.UseVisualStyleBackColor = True
        '
        'panP2
        '
        resources.ApplyResources(Me.panP2, "panP2")
        Me.panP2.Controls.Add(Me.labTitoloPers, 0, 0)
        Me.panP2.Controls.Add(Me.txtDSPers, 0, 3)
        Me.panP2.Controls.Add(Me.comTitoloPers, 0, 1)
        Me.panP2.Controls.Add(Me.labDSPers, 0, 2)
        Me.panP2.Controls.Add(Me.panPreviewPers, 1, 3)
        Me.hlpProv.SetHelpKeyword(Me.panP2, resources.GetString("panP2.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.panP2, CType(resources.GetObject("panP2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.panP2, resources.GetString("panP2.HelpString"))
        Me.panP2.Name = "panP2"
        '
        'labTitoloPers
        '
        resources.ApplyResources(Me.labTitoloPers, "labTitoloPers")
        Me.panP2.SetColumnSpan(Me.labTitoloPers, 2)
        Me.hlpProv.SetHelpKeyword(Me.labTitoloPers, resources.GetString("labTitoloPers.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.labTitoloPers, CType(resources.GetObject("labTitoloPers.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.labTitoloPers, resources.GetString("labTitoloPers.HelpString"))
        Me.labTitoloPers.ImageKey = Global.Jallavik.Framework.Localisation.mDummy.Link_3
        Me.labTitoloPers.Name = "labTitoloPers"
        '
        'txtDSPers
        '
        resources.ApplyResources(Me.txtDSPers, "txtDSPers")
        Me.hlpProv.SetHelpKeyword(Me.txtDSPers, resources.GetString("txtDSPers.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.txtDSPers, CType(resources.GetObject("txtDSPers.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.txtDSPers, resources.GetString("txtDSPers.HelpString"))
        Me.txtDSPers.Name = "txtDSPers"
        Me.txtDSPers.ReadOnly = True
        '
        'comTitoloPers
        '
        resources.ApplyResources(Me.comTitoloPers, "comTitoloPers")
        Me.panP2.SetColumnSpan(Me.comTitoloPers, 2)
        Me.comTitoloPers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comTitoloPers.DropDownWidth = 400
        Me.comTitoloPers.FormattingEnabled = True
        Me.hlpProv.SetHelpKeyword(Me.comTitoloPers, resources.GetString("comTitoloPers.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.comTitoloPers, CType(resources.GetObject("comTitoloPers.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.comTitoloPers, resources.GetString("comTitoloPers.HelpString"))
        Me.comTitoloPers.Name = "comTitoloPers"
        '
        'labDSPers
        '
        resources.ApplyResources(Me.labDSPers, "labDSPers")
        Me.panP2.SetColumnSpan(Me.labDSPers, 2)
        Me.hlpProv.SetHelpKeyword(Me.labDSPers, resources.GetString("labDSPers.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.labDSPers, CType(resources.GetObject("labDSPers.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.labDSPers, resources.GetString("labDSPers.HelpString"))
        Me.labDSPers.ImageKey = Global.Jallavik.Framework.Localisation.mDummy.Link_3
        Me.labDSPers.Name = "labDSPers"
        '
        'panPreviewPers
        '
        resources.ApplyResources(Me.panPreviewPers, "panPreviewPers")
        Me.panPreviewPers.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.hlpProv.SetHelpKeyword(Me.panPreviewPers, resources.GetString("panPreviewPers.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.panPreviewPers, CType(resources.GetObject("panPreviewPers.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.panPreviewPers, resources.GetString("panPreviewPers.HelpString"))
        Me.panPreviewPers.Name = "panPreviewPers"
        '
        'buOk
        '
        resources.ApplyResources(Me.buOk, "buOk")
        Me.buOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.hlpProv.SetHelpKeyword(Me.buOk, resources.GetString("buOk.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.buOk, CType(resources.GetObject("buOk.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.buOk, resources.GetString("buOk.HelpString"))
        Me.buOk.ImageKey = Global.Jallavik.Framework.Localisation.mDummy.Link_3
        Me.buOk.Name = "buOk"
        Me.buOk.UseVisualStyleBackColor = True
        '
        'buAdd
        '
        resources.ApplyResources(Me.buAdd, "buAdd")
        Me.hlpProv.SetHelpKeyword(Me.buAdd, resources.GetString("buAdd.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.buAdd, CType(resources.GetObject("buAdd.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.buAdd, resources.GetString("buAdd.HelpString"))
        Me.buAdd.ImageKey = Global.Jallavik.Framework.Localisation.mDummy.Link_3
        Me.buAdd.Name = "buAdd"
        Me.buAdd.UseVisualStyleBackColor = True
        '
        'buCancel
        '
        resources.ApplyResources(Me.buCancel, "buCancel")
        Me.buCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.hlpProv.SetHelpKeyword(Me.buCancel, resources.GetString("buCancel.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.buCancel, CType(resources.GetObject("buCancel.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.buCancel, resources.GetString("buCancel.HelpString"))
        Me.buCancel.ImageKey = Global.Jallavik.Framework.Localisation.mDummy.Link_3
        Me.buCancel.Name = "buCancel"
        Me.buCancel.UseVisualStyleBackColor = True
        '
        'panTitolo
        '
        resources.ApplyResources(Me.panTitolo, "panTitolo")
        Me.panTitolo.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panTitolo.Controls.Add(Me.labJunk)
        Me.panTitolo.Controls.Add(Me.picIco)
        Me.panTitolo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.hlpProv.SetHelpKeyword(Me.panTitolo, resources.GetString("panTitolo.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.panTitolo, CType(resources.GetObject("panTitolo.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.panTitolo, resources.GetString("panTitolo.HelpString"))
        Me.panTitolo.Name = "panTitolo"
        '
        'labJunk
        '
        resources.ApplyResources(Me.labJunk, "labJunk")
        Me.labJunk.BackColor = System.Drawing.Color.Transparent
        Me.hlpProv.SetHelpKeyword(Me.labJunk, resources.GetString("labJunk.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.labJunk, CType(resources.GetObject("labJunk.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.labJunk, resources.GetString("labJunk.HelpString"))
        Me.labJunk.ImageKey = Global.Jallavik.Framework.Localisation.mDummy.Link_3
        Me.labJunk.Name = "labJunk"
        '
        'picIco
        '
        resources.ApplyResources(Me.picIco, "picIco")
        Me.picIco.BackColor = System.Drawing.Color.Transparent
        Me.hlpProv.SetHelpKeyword(Me.picIco, resources.GetString("picIco.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.picIco, CType(resources.GetObject("picIco.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.picIco, resources.GetString("picIco.HelpString"))
        Me.picIco.Name = "picIco"
        Me.picIco.TabStop = False
        '
        'diaOpenDLL
        '
        resources.ApplyResources(Me.diaOpenDLL, "diaOpenDLL")
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.hlpProv.SetHelpKeyword(Me.Label1, resources.GetString("Label1.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.Label1, CType(resources.GetObject("Label1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.Label1, resources.GetString("Label1.HelpString"))
        Me.Label1.ImageKey = Global.Jallavik.Framework.Localisation.mDummy.Link_3
        Me.Label1.Name = "Label1"
        '
        'panConsole
        '
        resources.ApplyResources(Me.panConsole, "panConsole")
        Me.panConsole.Controls.Add(Me.buHelp, 0, 3)
        Me.panConsole.Controls.Add(Me.buOk, 0, 0)
        Me.panConsole.Controls.Add(Me.Label1, 0, 2)
        Me.panConsole.Controls.Add(Me.buCancel, 0, 1)
        Me.panConsole.Controls.Add(Me.buAdd, 0, 4)
        Me.hlpProv.SetHelpKeyword(Me.panConsole, resources.GetString("panConsole.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.panConsole, CType(resources.GetObject("panConsole.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.panConsole, resources.GetString("panConsole.HelpString"))
        Me.panConsole.Name = "panConsole"
        '
        'buHelp
        '
        resources.ApplyResources(Me.buHelp, "buHelp")
        Me.hlpProv.SetHelpKeyword(Me.buHelp, resources.GetString("buHelp.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.buHelp, CType(resources.GetObject("buHelp.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.buHelp, resources.GetString("buHelp.HelpString"))
        Me.buHelp.ImageKey = Global.Jallavik.Framework.Localisation.mDummy.Link_3
        Me.buHelp.Name = "buHelp"
        Me.buHelp.UseVisualStyleBackColor = True
        '
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.Controls.Add(Me.T1, 0, 0)
        Me.hlpProv.SetHelpKeyword(Me.panMain, resources.GetString("panMain.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me.panMain, CType(resources.GetObject("panMain.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.hlpProv.SetHelpString(Me.panMain, resources.GetString("panMain.HelpString"))
        Me.panMain.Name = "panMain"
        '
        'hlpProv
        '
        resources.ApplyResources(Me.hlpProv, "hlpProv")
        '
        'frmTipoReport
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
        Me.hlpProv.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTipoReport"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.T1.ResumeLayout(False)
        Me.P1.ResumeLayout(False)
        Me.panP1.ResumeLayout(False)
        Me.panP1.PerformLayout()
        Me.P2.ResumeLayout(False)
        Me.panP2.ResumeLayout(False)
        Me.panP2.PerformLayout()
        Me.panTitolo.ResumeLayout(False)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsTipoReport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsTipoReportPers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panConsole.ResumeLayout(False)
        Me.panConsole.PerformLayout()
        Me.panMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picIco As System.Windows.Forms.PictureBox
    Friend WithEvents labJunk As System.Windows.Forms.Label
    Friend WithEvents panTitolo As System.Windows.Forms.Panel
    Friend WithEvents T1 As System.Windows.Forms.TabControl
    Friend WithEvents P1 As System.Windows.Forms.TabPage
    Friend WithEvents P2 As System.Windows.Forms.TabPage
    Friend WithEvents txtDS As System.Windows.Forms.TextBox
    Friend WithEvents labDS As System.Windows.Forms.Label
    Friend WithEvents txtTitolo As System.Windows.Forms.Label
    Friend WithEvents comTitolo As System.Windows.Forms.ComboBox
    Friend WithEvents labTitoloPers As System.Windows.Forms.Label
    Friend WithEvents comTitoloPers As System.Windows.Forms.ComboBox
    Friend WithEvents labDSPers As System.Windows.Forms.Label
    Friend WithEvents txtDSPers As System.Windows.Forms.TextBox
    Protected WithEvents buOk As System.Windows.Forms.Button
    Protected WithEvents buAdd As System.Windows.Forms.Button
    Protected WithEvents buCancel As System.Windows.Forms.Button
    Friend WithEvents bsTipoReport As System.Windows.Forms.BindingSource
    Friend WithEvents bsTipoReportPers As System.Windows.Forms.BindingSource
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents diaOpenDLL As System.Windows.Forms.OpenFileDialog
    Friend WithEvents panP1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents panP2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents panPreview As Jallavik.Framework.UI.ucStylePanel
    Friend WithEvents panPreviewPers As Jallavik.Framework.UI.ucStylePanel
    Friend WithEvents panConsole As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents buHelp As System.Windows.Forms.Button
    Friend WithEvents hlpProv As System.Windows.Forms.HelpProvider
End Class
End Namespace
