Namespace Jallavik.Framework.AutoUpdater
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUpdateProgress
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUpdateProgress))
        Me.panTitolo = New System.Windows.Forms.Panel()
        Me.labJunk = New System.Windows.Forms.Label()
        Me.picIco = New System.Windows.Forms.PictureBox()
        Me.proProgresso = New Jallavik.Framework.UI.ucCustomProgressBar()
        Me.buCancel = New System.Windows.Forms.Button()
        Me.buOK = New System.Windows.Forms.Button()
        Me.T1 = New System.Windows.Forms.TabControl()
        Me.P1 = New System.Windows.Forms.TabPage()
        Me.panDetails = New System.Windows.Forms.TableLayoutPanel()
        Me.labURL = New System.Windows.Forms.Label()
        Me.txtURL = New System.Windows.Forms.TextBox()
        Me.labTransferredSize = New System.Windows.Forms.Label()
        Me.txtTransferredSize = New System.Windows.Forms.TextBox()
        Me.labLeft = New System.Windows.Forms.Label()
        Me.txtLeft = New System.Windows.Forms.TextBox()
        Me.labProgressRateState = New System.Windows.Forms.Label()
        Me.txtProgressRateState = New System.Windows.Forms.TextBox()
        Me.labAltro = New System.Windows.Forms.Label()
        Me.txtAltro = New System.Windows.Forms.TextBox()
        Me.P2 = New System.Windows.Forms.TabPage()
        Me.txtLog = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.niCompleted = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.timUPD = New System.Windows.Forms.Timer(Me.components)
        Me.hlpProv = New System.Windows.Forms.HelpProvider()
        Me.buHelp = New System.Windows.Forms.Button()
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.panConsole = New System.Windows.Forms.TableLayoutPanel()
        Me.panTitolo.SuspendLayout()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.T1.SuspendLayout()
        Me.P1.SuspendLayout()
        Me.panDetails.SuspendLayout()
        Me.P2.SuspendLayout()
        Me.panMain.SuspendLayout()
        Me.panConsole.SuspendLayout()
        Me.SuspendLayout()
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
        'proProgresso
        '
        resources.ApplyResources(Me.proProgresso, "proProgresso")
        Me.proProgresso.Name = "proProgresso"
        Me.hlpProv.SetShowHelp(Me.proProgresso, CType(resources.GetObject("proProgresso.ShowHelp"), Boolean))
        Me.proProgresso.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        '
        'buCancel
        '
        Me.buCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.buCancel, "buCancel")
        Me.buCancel.Name = "buCancel"
        Me.hlpProv.SetShowHelp(Me.buCancel, CType(resources.GetObject("buCancel.ShowHelp"), Boolean))
        Me.buCancel.UseVisualStyleBackColor = True
        '
        'buOK
        '
        Me.buOK.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.buOK, "buOK")
        Me.buOK.Name = "buOK"
        Me.hlpProv.SetShowHelp(Me.buOK, CType(resources.GetObject("buOK.ShowHelp"), Boolean))
        Me.buOK.UseVisualStyleBackColor = True
        '
        'T1
        '
        Me.T1.Controls.Add(Me.P1)
        Me.T1.Controls.Add(Me.P2)
        resources.ApplyResources(Me.T1, "T1")
        Me.T1.Name = "T1"
        Me.T1.SelectedIndex = 0
        Me.hlpProv.SetShowHelp(Me.T1, CType(resources.GetObject("T1.ShowHelp"), Boolean))
        '
        'P1
        '
        Me.P1.Controls.Add(Me.panDetails)
        resources.ApplyResources(Me.P1, "P1")
        Me.P1.Name = "P1"
        Me.hlpProv.SetShowHelp(Me.P1, CType(resources.GetObject("P1.ShowHelp"), Boolean))
        Me.P1.UseVisualStyleBackColor = True
        '
        'panDetails
        '
        resources.ApplyResources(Me.panDetails, "panDetails")
        Me.panDetails.Controls.Add(Me.labURL, 0, 0)
        Me.panDetails.Controls.Add(Me.txtURL, 1, 0)
        Me.panDetails.Controls.Add(Me.labTransferredSize, 0, 1)
        Me.panDetails.Controls.Add(Me.txtTransferredSize, 1, 1)
        Me.panDetails.Controls.Add(Me.labLeft, 0, 2)
        Me.panDetails.Controls.Add(Me.txtLeft, 1, 2)
        Me.panDetails.Controls.Add(Me.labProgressRateState, 0, 3)
        Me.panDetails.Controls.Add(Me.txtProgressRateState, 1, 3)
        Me.panDetails.Controls.Add(Me.labAltro, 0, 4)
        Me.panDetails.Controls.Add(Me.txtAltro, 1, 4)
        Me.panDetails.Name = "panDetails"
        Me.hlpProv.SetShowHelp(Me.panDetails, CType(resources.GetObject("panDetails.ShowHelp"), Boolean))
        '
        'labURL
        '
        resources.ApplyResources(Me.labURL, "labURL")
        Me.labURL.Name = "labURL"
        Me.hlpProv.SetShowHelp(Me.labURL, CType(resources.GetObject("labURL.ShowHelp"), Boolean))
        '
        'txtURL
        '
        resources.ApplyResources(Me.txtURL, "txtURL")
        Me.txtURL.Name = "txtURL"
        Me.txtURL.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtURL, CType(resources.GetObject("txtURL.ShowHelp"), Boolean))
        '
        'labTransferredSize
        '
        resources.ApplyResources(Me.labTransferredSize, "labTransferredSize")
        Me.labTransferredSize.Name = "labTransferredSize"
        Me.hlpProv.SetShowHelp(Me.labTransferredSize, CType(resources.GetObject("labTransferredSize.ShowHelp"), Boolean))
        '
        'txtTransferredSize
        '
        resources.ApplyResources(Me.txtTransferredSize, "txtTransferredSize")
        Me.txtTransferredSize.Name = "txtTransferredSize"
        Me.txtTransferredSize.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtTransferredSize, CType(resources.GetObject("txtTransferredSize.ShowHelp"), Boolean))
        '
        'labLeft
        '
        resources.ApplyResources(Me.labLeft, "labLeft")
        Me.labLeft.Name = "labLeft"
        Me.hlpProv.SetShowHelp(Me.labLeft, CType(resources.GetObject("labLeft.ShowHelp"), Boolean))
        '
        'txtLeft
        '
        resources.ApplyResources(Me.txtLeft, "txtLeft")
        Me.txtLeft.Name = "txtLeft"
        Me.txtLeft.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtLeft, CType(resources.GetObject("txtLeft.ShowHelp"), Boolean))
        '
        'labProgressRateState
        '
        resources.ApplyResources(Me.labProgressRateState, "labProgressRateState")
        Me.labProgressRateState.Name = "labProgressRateState"
        Me.hlpProv.SetShowHelp(Me.labProgressRateState, CType(resources.GetObject("labProgressRateState.ShowHelp"), Boolean))
        '
        'txtProgressRateState
        '
        resources.ApplyResources(Me.txtProgressRateState, "txtProgressRateState")
        Me.txtProgressRateState.Name = "txtProgressRateState"
        Me.txtProgressRateState.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtProgressRateState, CType(resources.GetObject("txtProgressRateState.ShowHelp"), Boolean))
        '
        'labAltro
        '
        resources.ApplyResources(Me.labAltro, "labAltro")
        Me.labAltro.Name = "labAltro"
        Me.hlpProv.SetShowHelp(Me.labAltro, CType(resources.GetObject("labAltro.ShowHelp"), Boolean))
        '
        'txtAltro
        '
        resources.ApplyResources(Me.txtAltro, "txtAltro")
        Me.txtAltro.Name = "txtAltro"
        Me.txtAltro.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtAltro, CType(resources.GetObject("txtAltro.ShowHelp"), Boolean))
        '
        'P2
        '
        Me.P2.Controls.Add(Me.txtLog)
        Me.P2.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.P2, "P2")
        Me.P2.Name = "P2"
        Me.hlpProv.SetShowHelp(Me.P2, CType(resources.GetObject("P2.ShowHelp"), Boolean))
        Me.P2.UseVisualStyleBackColor = True
        '
        'txtLog
        '
        resources.ApplyResources(Me.txtLog, "txtLog")
        Me.txtLog.Name = "txtLog"
        Me.txtLog.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtLog, CType(resources.GetObject("txtLog.ShowHelp"), Boolean))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.hlpProv.SetShowHelp(Me.Label1, CType(resources.GetObject("Label1.ShowHelp"), Boolean))
        '
        'niCompleted
        '
        Me.niCompleted.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        resources.ApplyResources(Me.niCompleted, "niCompleted")
        '
        'timUPD
        '
        Me.timUPD.Interval = 500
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
        Me.panMain.Controls.Add(Me.proProgresso, 0, 0)
        Me.panMain.Controls.Add(Me.T1, 0, 1)
        Me.panMain.Controls.Add(Me.panConsole, 0, 2)
        Me.panMain.Name = "panMain"
        Me.hlpProv.SetShowHelp(Me.panMain, CType(resources.GetObject("panMain.ShowHelp"), Boolean))
        '
        'panConsole
        '
        resources.ApplyResources(Me.panConsole, "panConsole")
        Me.panConsole.Controls.Add(Me.buHelp, 0, 0)
        Me.panConsole.Controls.Add(Me.buOK, 2, 0)
        Me.panConsole.Controls.Add(Me.buCancel, 3, 0)
        Me.panConsole.Name = "panConsole"
        Me.hlpProv.SetShowHelp(Me.panConsole, CType(resources.GetObject("panConsole.ShowHelp"), Boolean))
        '
        'frmUpdateProgress
        '
        Me.AcceptButton = Me.buOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.buCancel
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.panTitolo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.hlpProv.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.hlpProv.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUpdateProgress"
        Me.hlpProv.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.panTitolo.ResumeLayout(False)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.T1.ResumeLayout(False)
        Me.P1.ResumeLayout(False)
        Me.panDetails.ResumeLayout(False)
        Me.panDetails.PerformLayout()
        Me.P2.ResumeLayout(False)
        Me.P2.PerformLayout()
        Me.panMain.ResumeLayout(False)
        Me.panMain.PerformLayout()
        Me.panConsole.ResumeLayout(False)
        Me.panConsole.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Protected WithEvents panTitolo As Panel
    Protected WithEvents labJunk As Label
    Protected WithEvents picIco As PictureBox
    Friend WithEvents proProgresso As UI.ucCustomProgressBar
    Protected WithEvents buCancel As Button
    Protected WithEvents buOK As Button
    Friend WithEvents T1 As TabControl
    Friend WithEvents P1 As TabPage
    Friend WithEvents panDetails As TableLayoutPanel
    Friend WithEvents labURL As Label
    Friend WithEvents txtURL As TextBox
    Friend WithEvents labTransferredSize As Label
    Friend WithEvents txtTransferredSize As TextBox
    Friend WithEvents labLeft As Label
    Friend WithEvents txtLeft As TextBox
    Friend WithEvents labProgressRateState As Label
    Friend WithEvents txtProgressRateState As TextBox
    Friend WithEvents labAltro As Label
    Friend WithEvents txtAltro As TextBox
    Friend WithEvents P2 As TabPage
    Friend WithEvents niCompleted As NotifyIcon
    Friend WithEvents timUPD As Timer
    Friend WithEvents txtLog As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents hlpProv As HelpProvider
    Friend WithEvents panMain As TableLayoutPanel
    Friend WithEvents panConsole As TableLayoutPanel
    Friend WithEvents buHelp As Button
End Class
End Namespace
