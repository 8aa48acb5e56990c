Namespace Files.Sharing
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProProfiles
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProProfiles))
        Me.panTitolo = New System.Windows.Forms.Panel()
        Me.labJunk = New System.Windows.Forms.Label()
        Me.picIco = New System.Windows.Forms.PictureBox()
        Me.panConsole = New System.Windows.Forms.TableLayoutPanel()
        Me.buHelp = New System.Windows.Forms.Button()
        Me.buOk = New System.Windows.Forms.Button()
        Me.buCancel = New System.Windows.Forms.Button()
        Me.T1 = New System.Windows.Forms.TabControl()
        Me.P1 = New System.Windows.Forms.TabPage()
        Me.panP1 = New System.Windows.Forms.TableLayoutPanel()
        Me.labProfileType = New System.Windows.Forms.Label()
        Me.comProfileType = New System.Windows.Forms.ComboBox()
        Me.labScope = New System.Windows.Forms.Label()
        Me.opiGlobalScope = New System.Windows.Forms.RadioButton()
        Me.opiUserScope = New System.Windows.Forms.RadioButton()
        Me.comGUIDP_Utente = New Jallavik.Framework.UI.ComboBoxes.ucComboBox()
        Me.labCI = New System.Windows.Forms.Label()
        Me.txtCI = New System.Windows.Forms.TextBox()
        Me.labProtocol = New System.Windows.Forms.Label()
        Me.comProtocol = New System.Windows.Forms.ComboBox()
        Me.labDS = New System.Windows.Forms.Label()
        Me.txtDS = New System.Windows.Forms.TextBox()
        Me.P2 = New System.Windows.Forms.TabPage()
        Me.panP2 = New System.Windows.Forms.TableLayoutPanel()
        Me.labServer = New System.Windows.Forms.Label()
        Me.txtServer = New System.Windows.Forms.TextBox()
        Me.labPort = New System.Windows.Forms.Label()
        Me.txtPort = New System.Windows.Forms.TextBox()
        Me.fraLogin = New System.Windows.Forms.GroupBox()
        Me.panLogin = New System.Windows.Forms.TableLayoutPanel()
        Me.comLogin = New System.Windows.Forms.ComboBox()
        Me.labUsername = New System.Windows.Forms.Label()
        Me.txtUsername = New System.Windows.Forms.TextBox()
        Me.labPassword = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.P3 = New System.Windows.Forms.TabPage()
        Me.panP3 = New System.Windows.Forms.TableLayoutPanel()
        Me.labRemotePath = New System.Windows.Forms.Label()
        Me.txtRemotePath = New System.Windows.Forms.TextBox()
        Me.labMaxTransfers = New System.Windows.Forms.Label()
        Me.txtMaxTransfers = New System.Windows.Forms.TextBox()
        Me.labJunk03 = New System.Windows.Forms.Label()
        Me.labMaxChunks = New System.Windows.Forms.Label()
        Me.comMaxChunks = New System.Windows.Forms.ComboBox()
        Me.fraSizeLimits = New System.Windows.Forms.GroupBox()
        Me.panSizeLimits = New System.Windows.Forms.TableLayoutPanel()
        Me.opiNoLimits = New System.Windows.Forms.RadioButton()
        Me.opiPreviewDisabled = New System.Windows.Forms.RadioButton()
        Me.opiCustom = New System.Windows.Forms.RadioButton()
        Me.labUploadMaxPreviewSize = New System.Windows.Forms.Label()
        Me.txtUploadMaxPreviewSize = New System.Windows.Forms.TextBox()
        Me.labJunk01 = New System.Windows.Forms.Label()
        Me.labUploadMaxSize = New System.Windows.Forms.Label()
        Me.txtUploadMaxSize = New System.Windows.Forms.TextBox()
        Me.labJunk02 = New System.Windows.Forms.Label()
        Me.panTitolo.SuspendLayout()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panConsole.SuspendLayout()
        Me.T1.SuspendLayout()
        Me.P1.SuspendLayout()
        Me.panP1.SuspendLayout()
        Me.P2.SuspendLayout()
        Me.panP2.SuspendLayout()
        Me.fraLogin.SuspendLayout()
        Me.panLogin.SuspendLayout()
        Me.P3.SuspendLayout()
        Me.panP3.SuspendLayout()
        Me.fraSizeLimits.SuspendLayout()
        Me.panSizeLimits.SuspendLayout()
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
        '
        'labJunk
        '
        resources.ApplyResources(Me.labJunk, "labJunk")
        Me.labJunk.BackColor = System.Drawing.Color.Transparent
        Me.labJunk.Name = "labJunk"
        '
        'picIco
        '
        Me.picIco.BackColor = System.Drawing.Color.Transparent
        Me.picIco.BackgroundImage = Global.Jallavik.Macchine.Core.Resources.Resources.FileSharings32
        resources.ApplyResources(Me.picIco, "picIco")
        Me.picIco.Name = "picIco"
        Me.picIco.TabStop = False
        '
        'panConsole
        '
        resources.ApplyResources(Me.panConsole, "panConsole")
        Me.panConsole.Controls.Add(Me.buHelp, 0, 3)
        Me.panConsole.Controls.Add(Me.buOk, 0, 0)
        Me.panConsole.Controls.Add(Me.buCancel, 0, 1)
        Me.panConsole.Name = "panConsole"
        '
        'buHelp
        '
        Me.buHelp.DialogResult = System.Windows.Forms.DialogResult.None
        resources.ApplyResources(Me.buHelp, "buHelp")
        Me.buHelp.Name = "buHelp"
        Me.buHelp.UseVisualStyleBackColor = True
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
        'T1
        '
        resources.ApplyResources(Me.T1, "T1")
        Me.T1.Controls.Add(Me.P1)
        Me.T1.Controls.Add(Me.P2)
        Me.T1.Controls.Add(Me.P3)
        Me.T1.Name = "T1"
        Me.T1.SelectedIndex = 0
        '
        'P1
        '
        Me.P1.Controls.Add(Me.panP1)
        resources.ApplyResources(Me.P1, "P1")
        Me.P1.Name = "P1"
        Me.P1.UseVisualStyleBackColor = True
        '
        'panP1
        '
        resources.ApplyResources(Me.panP1, "panP1")
        Me.panP1.Controls.Add(Me.labProfileType, 0, 0)
        Me.panP1.Controls.Add(Me.comProfileType, 1, 0)
        Me.panP1.Controls.Add(Me.labScope, 0, 1)
        Me.panP1.Controls.Add(Me.opiGlobalScope, 1, 1)
        Me.panP1.Controls.Add(Me.opiUserScope, 2, 1)
        Me.panP1.Controls.Add(Me.comGUIDP_Utente, 3, 1)
        Me.panP1.Controls.Add(Me.labCI, 0, 2)
        Me.panP1.Controls.Add(Me.txtCI, 1, 2)
        Me.panP1.Controls.Add(Me.labProtocol, 0, 3)
        Me.panP1.Controls.Add(Me.comProtocol, 3, 3)
        Me.panP1.Controls.Add(Me.labDS, 0, 4)
        Me.panP1.Controls.Add(Me.txtDS, 1, 4)
        Me.panP1.Name = "panP1"
        '
        'labProfileType
        '
        resources.ApplyResources(Me.labProfileType, "labProfileType")
        Me.labProfileType.Name = "labProfileType"
        '
        'comProfileType
        '
        Me.panP1.SetColumnSpan(Me.comProfileType, 3)
        resources.ApplyResources(Me.comProfileType, "comProfileType")
        Me.comProfileType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comProfileType.FormattingEnabled = True
        Me.comProfileType.Name = "comProfileType"
        Me.comProfileType.Tag = "ProfileType"
        '
        'labScope
        '
        resources.ApplyResources(Me.labScope, "labScope")
        Me.labScope.Name = "labScope"
        '
        'opiGlobalScope
        '
        resources.ApplyResources(Me.opiGlobalScope, "opiGlobalScope")
        Me.opiGlobalScope.Checked = True
        Me.opiGlobalScope.Name = "opiGlobalScope"
        Me.opiGlobalScope.TabStop = True
        Me.opiGlobalScope.UseVisualStyleBackColor = True
        '
        'opiUserScope
        '
        resources.ApplyResources(Me.opiUserScope, "opiUserScope")
        Me.opiUserScope.Name = "opiUserScope"
        Me.opiUserScope.UseVisualStyleBackColor = True
        '
        'comGUIDP_Utente
        '
        resources.ApplyResources(Me.comGUIDP_Utente, "comGUIDP_Utente")
        Me.comGUIDP_Utente.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.comGUIDP_Utente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comGUIDP_Utente.DropDownWidth = 200
        Me.comGUIDP_Utente.FormattingEnabled = True
        Me.comGUIDP_Utente.ImageList = Nothing
        Me.comGUIDP_Utente.Indent = 0
        Me.comGUIDP_Utente.Name = "comGUIDP_Utente"
        Me.comGUIDP_Utente.Tag = "GUIDP_Utente"
        '
        'labCI
        '
        resources.ApplyResources(Me.labCI, "labCI")
        Me.labCI.Name = "labCI"
        '
        'txtCI
        '
        Me.panP1.SetColumnSpan(Me.txtCI, 3)
        resources.ApplyResources(Me.txtCI, "txtCI")
        Me.txtCI.Name = "txtCI"
        Me.txtCI.Tag = "CI"
        '
        'labProtocol
        '
        resources.ApplyResources(Me.labProtocol, "labProtocol")
        Me.panP1.SetColumnSpan(Me.labProtocol, 3)
        Me.labProtocol.Name = "labProtocol"
        '
        'comProtocol
        '
        resources.ApplyResources(Me.comProtocol, "comProtocol")
        Me.comProtocol.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comProtocol.FormattingEnabled = True
        Me.comProtocol.Name = "comProtocol"
        Me.comProtocol.Tag = "Protocol"
        '
        'labDS
        '
        resources.ApplyResources(Me.labDS, "labDS")
        Me.labDS.Name = "labDS"
        '
        'txtDS
        '
        Me.panP1.SetColumnSpan(Me.txtDS, 3)
        resources.ApplyResources(Me.txtDS, "txtDS")
        Me.txtDS.Name = "txtDS"
        Me.txtDS.Tag = "DS"
        '
        'P2
        '
        Me.P2.Controls.Add(Me.panP2)
        resources.ApplyResources(Me.P2, "P2")
        Me.P2.Name = "P2"
        Me.P2.UseVisualStyleBackColor = True
        '
        'panP2
        '
        resources.ApplyResources(Me.panP2, "panP2")
        Me.panP2.Controls.Add(Me.labServer, 0, 0)
        Me.panP2.Controls.Add(Me.txtServer, 1, 0)
        Me.panP2.Controls.Add(Me.labPort, 2, 0)
        Me.panP2.Controls.Add(Me.txtPort, 3, 0)
        Me.panP2.Controls.Add(Me.fraLogin, 0, 1)
        Me.panP2.Name = "panP2"
        '
        'labServer
        '
        resources.ApplyResources(Me.labServer, "labServer")
        Me.labServer.Name = "labServer"
        '
        'txtServer
        '
        resources.ApplyResources(Me.txtServer, "txtServer")
        Me.txtServer.Name = "txtServer"
        Me.txtServer.Tag = "Server"
        '
        'labPort
        '
        resources.ApplyResources(Me.labPort, "labPort")
        Me.labPort.Name = "labPort"
        '
        'txtPort
        '
        resources.ApplyResources(Me.txtPort, "txtPort")
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Tag = "Port"
        '
        'fraLogin
        '
        resources.ApplyResources(Me.fraLogin, "fraLogin")
        Me.panP2.SetColumnSpan(Me.fraLogin, 4)
        Me.fraLogin.Controls.Add(Me.panLogin)
        Me.fraLogin.Name = "fraLogin"
        Me.fraLogin.TabStop = False
        '
        'panLogin
        '
        resources.ApplyResources(Me.panLogin, "panLogin")
        Me.panLogin.Controls.Add(Me.comLogin, 0, 0)
        Me.panLogin.Controls.Add(Me.labUsername, 0, 1)
        Me.panLogin.Controls.Add(Me.txtUsername, 1, 1)
        Me.panLogin.Controls.Add(Me.labPassword, 0, 2)
        Me.panLogin.Controls.Add(Me.txtPassword, 1, 2)
        Me.panLogin.Name = "panLogin"
        '
        'comLogin
        '
        resources.ApplyResources(Me.comLogin, "comLogin")
        Me.panLogin.SetColumnSpan(Me.comLogin, 2)
        Me.comLogin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comLogin.FormattingEnabled = True
        Me.comLogin.Name = "comLogin"
        Me.comLogin.Tag = "Login"
        '
        'labUsername
        '
        resources.ApplyResources(Me.labUsername, "labUsername")
        Me.labUsername.Name = "labUsername"
        '
        'txtUsername
        '
        resources.ApplyResources(Me.txtUsername, "txtUsername")
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.Tag = "Username"
        '
        'labPassword
        '
        resources.ApplyResources(Me.labPassword, "labPassword")
        Me.labPassword.Name = "labPassword"
        '
        'txtPassword
        '
        resources.ApplyResources(Me.txtPassword, "txtPassword")
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Tag = "Password"
        '
        'P3
        '
        Me.P3.Controls.Add(Me.panP3)
        resources.ApplyResources(Me.P3, "P3")
        Me.P3.Name = "P3"
        Me.P3.UseVisualStyleBackColor = True
        '
        'panP3
        '
        resources.ApplyResources(Me.panP3, "panP3")
        Me.panP3.Controls.Add(Me.labRemotePath, 0, 0)
        Me.panP3.Controls.Add(Me.txtRemotePath, 1, 0)
        Me.panP3.Controls.Add(Me.labMaxTransfers, 0, 1)
        Me.panP3.Controls.Add(Me.txtMaxTransfers, 1, 1)
        Me.panP3.Controls.Add(Me.labJunk03, 2, 1)
        Me.panP3.Controls.Add(Me.labMaxChunks, 0, 2)
        Me.panP3.Controls.Add(Me.comMaxChunks, 1, 2)
        Me.panP3.Controls.Add(Me.fraSizeLimits, 0, 3)
        Me.panP3.Name = "panP3"
        '
        'labRemotePath
        '
        resources.ApplyResources(Me.labRemotePath, "labRemotePath")
        Me.labRemotePath.Name = "labRemotePath"
        '
        'txtRemotePath
        '
        Me.panP3.SetColumnSpan(Me.txtRemotePath, 2)
        resources.ApplyResources(Me.txtRemotePath, "txtRemotePath")
        Me.txtRemotePath.Name = "txtRemotePath"
        Me.txtRemotePath.Tag = "RemotePath"
        '
        'labMaxTransfers
        '
        resources.ApplyResources(Me.labMaxTransfers, "labMaxTransfers")
        Me.labMaxTransfers.Name = "labMaxTransfers"
        '
        'txtMaxTransfers
        '
        resources.ApplyResources(Me.txtMaxTransfers, "txtMaxTransfers")
        Me.txtMaxTransfers.Name = "txtMaxTransfers"
        Me.txtMaxTransfers.Tag = "MaxTransfers"
        '
        'labJunk03
        '
        resources.ApplyResources(Me.labJunk03, "labJunk03")
        Me.labJunk03.Name = "labJunk03"
        '
        'labMaxChunks
        '
        resources.ApplyResources(Me.labMaxChunks, "labMaxChunks")
        Me.labMaxChunks.Name = "labMaxChunks"
        '
        'comMaxChunks
        '
        Me.comMaxChunks.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comMaxChunks.FormattingEnabled = True
        Me.comMaxChunks.Items.AddRange(New Object() {resources.GetString("comMaxChunks.Items"), resources.GetString("comMaxChunks.Items1"), resources.GetString("comMaxChunks.Items2"), resources.GetString("comMaxChunks.Items3"), resources.GetString("comMaxChunks.Items4")})
        resources.ApplyResources(Me.comMaxChunks, "comMaxChunks")
        Me.comMaxChunks.Name = "comMaxChunks"
        Me.comMaxChunks.Tag = "MaxChunks"
        '
        'fraSizeLimits
        '
        Me.panP3.SetColumnSpan(Me.fraSizeLimits, 3)
        Me.fraSizeLimits.Controls.Add(Me.panSizeLimits)
        resources.ApplyResources(Me.fraSizeLimits, "fraSizeLimits")
        Me.fraSizeLimits.Name = "fraSizeLimits"
        Me.fraSizeLimits.TabStop = False
        '
        'panSizeLimits
        '
        resources.ApplyResources(Me.panSizeLimits, "panSizeLimits")
        Me.panSizeLimits.Controls.Add(Me.opiNoLimits, 0, 0)
        Me.panSizeLimits.Controls.Add(Me.opiPreviewDisabled, 0, 1)
        Me.panSizeLimits.Controls.Add(Me.opiCustom, 0, 2)
        Me.panSizeLimits.Controls.Add(Me.labUploadMaxPreviewSize, 0, 3)
        Me.panSizeLimits.Controls.Add(Me.txtUploadMaxPreviewSize, 1, 3)
        Me.panSizeLimits.Controls.Add(Me.labJunk01, 2, 3)
        Me.panSizeLimits.Controls.Add(Me.labUploadMaxSize, 0, 4)
        Me.panSizeLimits.Controls.Add(Me.txtUploadMaxSize, 1, 4)
        Me.panSizeLimits.Controls.Add(Me.labJunk02, 2, 4)
        Me.panSizeLimits.Name = "panSizeLimits"
        '
        'opiNoLimits
        '
        resources.ApplyResources(Me.opiNoLimits, "opiNoLimits")
        Me.opiNoLimits.Checked = True
        Me.panSizeLimits.SetColumnSpan(Me.opiNoLimits, 3)
        Me.opiNoLimits.Name = "opiNoLimits"
        Me.opiNoLimits.TabStop = True
        Me.opiNoLimits.UseVisualStyleBackColor = True
        '
        'opiPreviewDisabled
        '
        resources.ApplyResources(Me.opiPreviewDisabled, "opiPreviewDisabled")
        Me.panSizeLimits.SetColumnSpan(Me.opiPreviewDisabled, 3)
        Me.opiPreviewDisabled.Name = "opiPreviewDisabled"
        Me.opiPreviewDisabled.UseVisualStyleBackColor = True
        '
        'opiCustom
        '
        resources.ApplyResources(Me.opiCustom, "opiCustom")
        Me.panSizeLimits.SetColumnSpan(Me.opiCustom, 3)
        Me.opiCustom.Name = "opiCustom"
        Me.opiCustom.UseVisualStyleBackColor = True
        '
        'labUploadMaxPreviewSize
        '
        resources.ApplyResources(Me.labUploadMaxPreviewSize, "labUploadMaxPreviewSize")
        Me.labUploadMaxPreviewSize.Name = "labUploadMaxPreviewSize"
        '
        'txtUploadMaxPreviewSize
        '
        resources.ApplyResources(Me.txtUploadMaxPreviewSize, "txtUploadMaxPreviewSize")
        Me.txtUploadMaxPreviewSize.Name = "txtUploadMaxPreviewSize"
        Me.txtUploadMaxPreviewSize.Tag = "UploadMaxPreviewSize"
        '
        'labJunk01
        '
        resources.ApplyResources(Me.labJunk01, "labJunk01")
        Me.labJunk01.Name = "labJunk01"
        '
        'labUploadMaxSize
        '
        resources.ApplyResources(Me.labUploadMaxSize, "labUploadMaxSize")
        Me.labUploadMaxSize.Name = "labUploadMaxSize"
        '
        'txtUploadMaxSize
        '
        resources.ApplyResources(Me.txtUploadMaxSize, "txtUploadMaxSize")
        Me.txtUploadMaxSize.Name = "txtUploadMaxSize"
        Me.txtUploadMaxSize.Tag = "UploadMaxSize"
        '
        'labJunk02
        '
        resources.ApplyResources(Me.labJunk02, "labJunk02")
        Me.labJunk02.Name = "labJunk02"
        '
        'frmProProfiles
        '
        Me.AcceptButton = Me.buOk
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.buCancel
        Me.Controls.Add(Me.T1)
        Me.Controls.Add(Me.panConsole)
        Me.Controls.Add(Me.panTitolo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProProfiles"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.panTitolo.ResumeLayout(False)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panConsole.ResumeLayout(False)
        Me.T1.ResumeLayout(False)
        Me.P1.ResumeLayout(False)
        Me.panP1.ResumeLayout(False)
        Me.panP1.PerformLayout()
        Me.P2.ResumeLayout(False)
        Me.panP2.ResumeLayout(False)
        Me.panP2.PerformLayout()
        Me.fraLogin.ResumeLayout(False)
        Me.panLogin.ResumeLayout(False)
        Me.panLogin.PerformLayout()
        Me.P3.ResumeLayout(False)
        Me.panP3.ResumeLayout(False)
        Me.panP3.PerformLayout()
        Me.fraSizeLimits.ResumeLayout(False)
        Me.panSizeLimits.ResumeLayout(False)
        Me.panSizeLimits.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panTitolo As System.Windows.Forms.Panel
    Friend WithEvents labJunk As System.Windows.Forms.Label
    Friend WithEvents picIco As System.Windows.Forms.PictureBox
    Friend WithEvents panConsole As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents buOk As System.Windows.Forms.Button
    Friend WithEvents buCancel As System.Windows.Forms.Button
    Friend WithEvents T1 As System.Windows.Forms.TabControl
    Friend WithEvents P1 As System.Windows.Forms.TabPage
    Friend WithEvents P2 As System.Windows.Forms.TabPage
    Friend WithEvents panP1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labCI As System.Windows.Forms.Label
    Friend WithEvents txtCI As System.Windows.Forms.TextBox
    Friend WithEvents P3 As System.Windows.Forms.TabPage
    Friend WithEvents panP2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labServer As System.Windows.Forms.Label
    Friend WithEvents txtServer As System.Windows.Forms.TextBox
    Friend WithEvents txtPort As System.Windows.Forms.TextBox
    Friend WithEvents labPort As System.Windows.Forms.Label
    Friend WithEvents fraLogin As System.Windows.Forms.GroupBox
    Friend WithEvents panLogin As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents labPassword As System.Windows.Forms.Label
    Friend WithEvents txtUsername As System.Windows.Forms.TextBox
    Friend WithEvents labUsername As System.Windows.Forms.Label
    Friend WithEvents comLogin As System.Windows.Forms.ComboBox
    Friend WithEvents panP3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labRemotePath As System.Windows.Forms.Label
    Friend WithEvents txtRemotePath As System.Windows.Forms.TextBox
    Friend WithEvents labMaxTransfers As System.Windows.Forms.Label
    Friend WithEvents txtMaxTransfers As System.Windows.Forms.TextBox
    Friend WithEvents labJunk03 As System.Windows.Forms.Label
    Friend WithEvents labMaxChunks As System.Windows.Forms.Label
    Friend WithEvents comMaxChunks As System.Windows.Forms.ComboBox
    Friend WithEvents fraSizeLimits As System.Windows.Forms.GroupBox
    Friend WithEvents panSizeLimits As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labUploadMaxPreviewSize As System.Windows.Forms.Label
    Friend WithEvents txtUploadMaxPreviewSize As System.Windows.Forms.TextBox
    Friend WithEvents labJunk01 As System.Windows.Forms.Label
    Friend WithEvents labUploadMaxSize As System.Windows.Forms.Label
    Friend WithEvents txtUploadMaxSize As System.Windows.Forms.TextBox
    Friend WithEvents labJunk02 As System.Windows.Forms.Label
    Friend WithEvents opiNoLimits As System.Windows.Forms.RadioButton
    Friend WithEvents opiPreviewDisabled As System.Windows.Forms.RadioButton
    Friend WithEvents opiCustom As System.Windows.Forms.RadioButton
    Friend WithEvents labProfileType As System.Windows.Forms.Label
    Friend WithEvents comProfileType As System.Windows.Forms.ComboBox
    Friend WithEvents labScope As System.Windows.Forms.Label
    Friend WithEvents opiGlobalScope As System.Windows.Forms.RadioButton
    Friend WithEvents opiUserScope As System.Windows.Forms.RadioButton
    Friend WithEvents comGUIDP_Utente As Jallavik.Framework.UI.ComboBoxes.ucComboBox
    Friend WithEvents comProtocol As System.Windows.Forms.ComboBox
    Friend WithEvents labProtocol As System.Windows.Forms.Label
    Friend WithEvents labDS As System.Windows.Forms.Label
    Friend WithEvents txtDS As System.Windows.Forms.TextBox
    Friend WithEvents buHelp As System.Windows.Forms.Button
End Class
End Namespace
