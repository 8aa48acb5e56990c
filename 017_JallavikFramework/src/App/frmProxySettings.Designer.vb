Namespace Jallavik.Framework.App
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmProxySettings
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProxySettings))
        Me.panTitolo = New System.Windows.Forms.Panel()
        Me.labJunk = New System.Windows.Forms.Label()
        Me.picIco = New System.Windows.Forms.PictureBox()
        Me.panConsole = New System.Windows.Forms.TableLayoutPanel()
        Me.buHelp = New System.Windows.Forms.Button()
        Me.buOk = New System.Windows.Forms.Button()
        Me.buCancel = New System.Windows.Forms.Button()
        Me.fraProxyURI = New System.Windows.Forms.GroupBox()
        Me.panProxyURI = New System.Windows.Forms.TableLayoutPanel()
        Me.labJunk01 = New System.Windows.Forms.Label()
        Me.labAddress = New System.Windows.Forms.Label()
        Me.txtAddress = New System.Windows.Forms.TextBox()
        Me.labPort = New System.Windows.Forms.Label()
        Me.txtPort = New System.Windows.Forms.TextBox()
        Me.opiDefaultWindowsProxy = New System.Windows.Forms.RadioButton()
        Me.opiCustomProxy = New System.Windows.Forms.RadioButton()
        Me.cheProxyNeedCredentials = New System.Windows.Forms.CheckBox()
        Me.fraProxyCredentials = New System.Windows.Forms.GroupBox()
        Me.panProxyCredentials = New System.Windows.Forms.TableLayoutPanel()
        Me.labJunk02 = New System.Windows.Forms.Label()
        Me.labUserName = New System.Windows.Forms.Label()
        Me.txtUserName = New System.Windows.Forms.TextBox()
        Me.labPassword = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.opiUseDefaultCredentials = New System.Windows.Forms.RadioButton()
        Me.opiUseCustomCredentials = New System.Windows.Forms.RadioButton()
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.hlpProv = New System.Windows.Forms.HelpProvider()
        Me.panTitolo.SuspendLayout()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panConsole.SuspendLayout()
        Me.fraProxyURI.SuspendLayout()
        Me.panProxyURI.SuspendLayout()
        Me.fraProxyCredentials.SuspendLayout()
        Me.panProxyCredentials.SuspendLayout()
        Me.panMain.SuspendLayout()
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
        'panConsole
        '
        resources.ApplyResources(Me.panConsole, "panConsole")
        Me.panConsole.Controls.Add(Me.buHelp, 0, 3)
        Me.panConsole.Controls.Add(Me.buOk, 0, 0)
        Me.panConsole.Controls.Add(Me.buCancel, 0, 1)
        Me.panConsole.Name = "panConsole"
        Me.hlpProv.SetShowHelp(Me.panConsole, CType(resources.GetObject("panConsole.ShowHelp"), Boolean))
        '
        'buHelp
        '
        Me.buHelp.DialogResult = System.Windows.Forms.DialogResult.None
        resources.ApplyResources(Me.buHelp, "buHelp")
        Me.buHelp.Name = "buHelp"
        Me.hlpProv.SetShowHelp(Me.buHelp, CType(resources.GetObject("buHelp.ShowHelp"), Boolean))
        Me.buHelp.UseVisualStyleBackColor = True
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
        'fraProxyURI
        '
        resources.ApplyResources(Me.fraProxyURI, "fraProxyURI")
        Me.fraProxyURI.Controls.Add(Me.panProxyURI)
        Me.fraProxyURI.Name = "fraProxyURI"
        Me.hlpProv.SetShowHelp(Me.fraProxyURI, CType(resources.GetObject("fraProxyURI.ShowHelp"), Boolean))
        Me.fraProxyURI.TabStop = False
        '
        'panProxyURI
        '
        resources.ApplyResources(Me.panProxyURI, "panProxyURI")
        Me.panProxyURI.Controls.Add(Me.labJunk01, 0, 0)
        Me.panProxyURI.Controls.Add(Me.labAddress, 0, 1)
        Me.panProxyURI.Controls.Add(Me.txtAddress, 1, 1)
        Me.panProxyURI.Controls.Add(Me.labPort, 0, 2)
        Me.panProxyURI.Controls.Add(Me.txtPort, 1, 2)
        Me.panProxyURI.Name = "panProxyURI"
        Me.hlpProv.SetShowHelp(Me.panProxyURI, CType(resources.GetObject("panProxyURI.ShowHelp"), Boolean))
        '
        'labJunk01
        '
        resources.ApplyResources(Me.labJunk01, "labJunk01")
        Me.panProxyURI.SetColumnSpan(Me.labJunk01, 2)
        Me.labJunk01.Name = "labJunk01"
        Me.hlpProv.SetShowHelp(Me.labJunk01, CType(resources.GetObject("labJunk01.ShowHelp"), Boolean))
        '
        'labAddress
        '
        resources.ApplyResources(Me.labAddress, "labAddress")
        Me.labAddress.Name = "labAddress"
        Me.hlpProv.SetShowHelp(Me.labAddress, CType(resources.GetObject("labAddress.ShowHelp"), Boolean))
        '
        'txtAddress
        '
        resources.ApplyResources(Me.txtAddress, "txtAddress")
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtAddress, CType(resources.GetObject("txtAddress.ShowHelp"), Boolean))
        '
        'labPort
        '
        resources.ApplyResources(Me.labPort, "labPort")
        Me.labPort.Name = "labPort"
        Me.hlpProv.SetShowHelp(Me.labPort, CType(resources.GetObject("labPort.ShowHelp"), Boolean))
        '
        'txtPort
        '
        resources.ApplyResources(Me.txtPort, "txtPort")
        Me.txtPort.Name = "txtPort"
        Me.txtPort.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtPort, CType(resources.GetObject("txtPort.ShowHelp"), Boolean))
        '
        'opiDefaultWindowsProxy
        '
        resources.ApplyResources(Me.opiDefaultWindowsProxy, "opiDefaultWindowsProxy")
        Me.opiDefaultWindowsProxy.Checked = True
        Me.opiDefaultWindowsProxy.Name = "opiDefaultWindowsProxy"
        Me.hlpProv.SetShowHelp(Me.opiDefaultWindowsProxy, CType(resources.GetObject("opiDefaultWindowsProxy.ShowHelp"), Boolean))
        Me.opiDefaultWindowsProxy.TabStop = True
        Me.opiDefaultWindowsProxy.UseVisualStyleBackColor = True
        '
        'opiCustomProxy
        '
        resources.ApplyResources(Me.opiCustomProxy, "opiCustomProxy")
        Me.opiCustomProxy.Name = "opiCustomProxy"
        Me.hlpProv.SetShowHelp(Me.opiCustomProxy, CType(resources.GetObject("opiCustomProxy.ShowHelp"), Boolean))
        Me.opiCustomProxy.UseVisualStyleBackColor = True
        '
        'cheProxyNeedCredentials
        '
        resources.ApplyResources(Me.cheProxyNeedCredentials, "cheProxyNeedCredentials")
        Me.cheProxyNeedCredentials.Name = "cheProxyNeedCredentials"
        Me.hlpProv.SetShowHelp(Me.cheProxyNeedCredentials, CType(resources.GetObject("cheProxyNeedCredentials.ShowHelp"), Boolean))
        Me.cheProxyNeedCredentials.UseVisualStyleBackColor = True
        '
        'fraProxyCredentials
        '
        resources.ApplyResources(Me.fraProxyCredentials, "fraProxyCredentials")
        Me.fraProxyCredentials.Controls.Add(Me.panProxyCredentials)
        Me.fraProxyCredentials.Name = "fraProxyCredentials"
        Me.hlpProv.SetShowHelp(Me.fraProxyCredentials, CType(resources.GetObject("fraProxyCredentials.ShowHelp"), Boolean))
        Me.fraProxyCredentials.TabStop = False
        '
        'panProxyCredentials
        '
        resources.ApplyResources(Me.panProxyCredentials, "panProxyCredentials")
        Me.panProxyCredentials.Controls.Add(Me.labJunk02, 0, 2)
        Me.panProxyCredentials.Controls.Add(Me.labUserName, 0, 3)
        Me.panProxyCredentials.Controls.Add(Me.txtUserName, 1, 3)
        Me.panProxyCredentials.Controls.Add(Me.labPassword, 0, 4)
        Me.panProxyCredentials.Controls.Add(Me.txtPassword, 1, 4)
        Me.panProxyCredentials.Controls.Add(Me.opiUseDefaultCredentials, 0, 0)
        Me.panProxyCredentials.Controls.Add(Me.opiUseCustomCredentials, 0, 1)
        Me.panProxyCredentials.Name = "panProxyCredentials"
        Me.hlpProv.SetShowHelp(Me.panProxyCredentials, CType(resources.GetObject("panProxyCredentials.ShowHelp"), Boolean))
        '
        'labJunk02
        '
        resources.ApplyResources(Me.labJunk02, "labJunk02")
        Me.panProxyCredentials.SetColumnSpan(Me.labJunk02, 2)
        Me.labJunk02.Name = "labJunk02"
        Me.hlpProv.SetShowHelp(Me.labJunk02, CType(resources.GetObject("labJunk02.ShowHelp"), Boolean))
        '
        'labUserName
        '
        resources.ApplyResources(Me.labUserName, "labUserName")
        Me.labUserName.Name = "labUserName"
        Me.hlpProv.SetShowHelp(Me.labUserName, CType(resources.GetObject("labUserName.ShowHelp"), Boolean))
        '
        'txtUserName
        '
        resources.ApplyResources(Me.txtUserName, "txtUserName")
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtUserName, CType(resources.GetObject("txtUserName.ShowHelp"), Boolean))
        '
        'labPassword
        '
        resources.ApplyResources(Me.labPassword, "labPassword")
        Me.labPassword.Name = "labPassword"
        Me.hlpProv.SetShowHelp(Me.labPassword, CType(resources.GetObject("labPassword.ShowHelp"), Boolean))
        '
        'txtPassword
        '
        resources.ApplyResources(Me.txtPassword, "txtPassword")
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtPassword, CType(resources.GetObject("txtPassword.ShowHelp"), Boolean))
        '
        'opiUseDefaultCredentials
        '
        resources.ApplyResources(Me.opiUseDefaultCredentials, "opiUseDefaultCredentials")
        Me.opiUseDefaultCredentials.Checked = True
        Me.panProxyCredentials.SetColumnSpan(Me.opiUseDefaultCredentials, 2)
        Me.opiUseDefaultCredentials.Name = "opiUseDefaultCredentials"
        Me.hlpProv.SetShowHelp(Me.opiUseDefaultCredentials, CType(resources.GetObject("opiUseDefaultCredentials.ShowHelp"), Boolean))
        Me.opiUseDefaultCredentials.TabStop = True
        Me.opiUseDefaultCredentials.UseVisualStyleBackColor = True
        '
        'opiUseCustomCredentials
        '
        resources.ApplyResources(Me.opiUseCustomCredentials, "opiUseCustomCredentials")
        Me.panProxyCredentials.SetColumnSpan(Me.opiUseCustomCredentials, 2)
        Me.opiUseCustomCredentials.Name = "opiUseCustomCredentials"
        Me.hlpProv.SetShowHelp(Me.opiUseCustomCredentials, CType(resources.GetObject("opiUseCustomCredentials.ShowHelp"), Boolean))
        Me.opiUseCustomCredentials.TabStop = True
        Me.opiUseCustomCredentials.UseVisualStyleBackColor = True
        '
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.Controls.Add(Me.opiDefaultWindowsProxy, 0, 0)
        Me.panMain.Controls.Add(Me.opiCustomProxy, 0, 1)
        Me.panMain.Controls.Add(Me.fraProxyURI, 0, 2)
        Me.panMain.Controls.Add(Me.fraProxyCredentials, 0, 4)
        Me.panMain.Controls.Add(Me.cheProxyNeedCredentials, 0, 3)
        Me.panMain.Name = "panMain"
        Me.hlpProv.SetShowHelp(Me.panMain, CType(resources.GetObject("panMain.ShowHelp"), Boolean))
        '
        'frmProxySettings
        '
        Me.AcceptButton = Me.buOk
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.buCancel
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.panConsole)
        Me.Controls.Add(Me.panTitolo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProxySettings"
        Me.hlpProv.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.panTitolo.ResumeLayout(False)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panConsole.ResumeLayout(False)
        Me.fraProxyURI.ResumeLayout(False)
        Me.fraProxyURI.PerformLayout()
        Me.panProxyURI.ResumeLayout(False)
        Me.panProxyURI.PerformLayout()
        Me.fraProxyCredentials.ResumeLayout(False)
        Me.fraProxyCredentials.PerformLayout()
        Me.panProxyCredentials.ResumeLayout(False)
        Me.panProxyCredentials.PerformLayout()
        Me.panMain.ResumeLayout(False)
        Me.panMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents panTitolo As Panel
    Friend WithEvents labJunk As Label
    Friend WithEvents picIco As PictureBox
    Friend WithEvents panConsole As TableLayoutPanel
    Friend WithEvents buOk As Button
    Friend WithEvents buCancel As Button
    Friend WithEvents fraProxyURI As GroupBox
    Friend WithEvents panProxyURI As TableLayoutPanel
    Friend WithEvents labJunk01 As Label
    Friend WithEvents labAddress As Label
    Friend WithEvents txtAddress As TextBox
    Friend WithEvents labPort As Label
    Friend WithEvents txtPort As TextBox
    Friend WithEvents opiDefaultWindowsProxy As RadioButton
    Friend WithEvents opiCustomProxy As RadioButton
    Friend WithEvents cheProxyNeedCredentials As CheckBox
    Friend WithEvents fraProxyCredentials As GroupBox
    Friend WithEvents panProxyCredentials As TableLayoutPanel
    Friend WithEvents labJunk02 As Label
    Friend WithEvents labUserName As Label
    Friend WithEvents txtUserName As TextBox
    Friend WithEvents labPassword As Label
    Friend WithEvents txtPassword As TextBox
    Friend WithEvents panMain As TableLayoutPanel
    Friend WithEvents buHelp As Button
    Friend WithEvents hlpProv As HelpProvider
    Friend WithEvents opiUseDefaultCredentials As RadioButton
    Friend WithEvents opiUseCustomCredentials As RadioButton
End Class
End Namespace
