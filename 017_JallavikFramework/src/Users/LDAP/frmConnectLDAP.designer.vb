Namespace Jallavik.Framework.Users.LDAP
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConnectLDAP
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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConnectLDAP))
        Me.buAva = New System.Windows.Forms.Button()
        Me.panTitolo = New System.Windows.Forms.Panel()
        Me.labJunk = New System.Windows.Forms.Label()
        Me.picIco = New System.Windows.Forms.PictureBox()
        Me.panConsole = New System.Windows.Forms.TableLayoutPanel()
        Me.buOk = New System.Windows.Forms.Button()
        Me.buCancel = New System.Windows.Forms.Button()
        Me.txtServer = New System.Windows.Forms.TextBox()
        Me.labServer = New System.Windows.Forms.Label()
        Me.labBaseDN = New System.Windows.Forms.Label()
        Me.fraLogin = New System.Windows.Forms.GroupBox()
        Me.panLogin = New System.Windows.Forms.TableLayoutPanel()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.labPassword = New System.Windows.Forms.Label()
        Me.txtUtente = New System.Windows.Forms.TextBox()
        Me.labUtente = New System.Windows.Forms.Label()
        Me.comLogin = New System.Windows.Forms.ComboBox()
        Me.panDiagnosi = New System.Windows.Forms.GroupBox()
        Me.tabDiagnostico = New System.Windows.Forms.TableLayoutPanel()
        Me.buTestLogin = New System.Windows.Forms.Button()
        Me.buTestCount = New System.Windows.Forms.Button()
        Me.txtPorta = New System.Windows.Forms.TextBox()
        Me.labPorta = New System.Windows.Forms.Label()
        Me.txtBaseDN = New System.Windows.Forms.TextBox()
        Me.panPwdType = New System.Windows.Forms.GroupBox()
        Me.tabPwdType = New System.Windows.Forms.TableLayoutPanel()
        Me.txtPassField = New System.Windows.Forms.TextBox()
        Me.txtUserField = New System.Windows.Forms.TextBox()
        Me.labPassField = New System.Windows.Forms.Label()
        Me.labUserField = New System.Windows.Forms.Label()
        Me.chePwdSSHA1 = New System.Windows.Forms.CheckBox()
        Me.chePwdNull = New System.Windows.Forms.CheckBox()
        Me.chePwdSMD5 = New System.Windows.Forms.CheckBox()
        Me.chePwdPlain = New System.Windows.Forms.CheckBox()
        Me.chePwdSASL = New System.Windows.Forms.CheckBox()
        Me.chePwdCrypt = New System.Windows.Forms.CheckBox()
        Me.chePwdSHA1 = New System.Windows.Forms.CheckBox()
        Me.chePwdMD5 = New System.Windows.Forms.CheckBox()
        Me.tabMain = New System.Windows.Forms.TableLayoutPanel()
        Me.panHost = New System.Windows.Forms.TableLayoutPanel()
        Me.buHelp = New System.Windows.Forms.Button()
        Me.hlpProv = New System.Windows.Forms.HelpProvider()
        Me.panTitolo.SuspendLayout()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panConsole.SuspendLayout()
        Me.fraLogin.SuspendLayout()
        Me.panLogin.SuspendLayout()
        Me.panDiagnosi.SuspendLayout()
        Me.tabDiagnostico.SuspendLayout()
        Me.panPwdType.SuspendLayout()
        Me.tabPwdType.SuspendLayout()
        Me.tabMain.SuspendLayout()
        Me.panHost.SuspendLayout()
        Me.SuspendLayout()
        '
        'buAva
        '
        resources.ApplyResources(Me.buAva, "buAva")
        Me.buAva.Name = "buAva"
        Me.buAva.UseVisualStyleBackColor = True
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
        Me.picIco.BackgroundImage = My.Resources.Resources.frmConnectLDAPs32
        resources.ApplyResources(Me.picIco, "picIco")
        Me.picIco.Name = "picIco"
        Me.picIco.TabStop = False
        '
        'panConsole
        '
        resources.ApplyResources(Me.panConsole, "panConsole")
        Me.panConsole.Controls.Add(Me.buOk, 0, 0)
        Me.panConsole.Controls.Add(Me.buCancel, 0, 1)
        Me.panConsole.Controls.Add(Me.buHelp, 0, 3)
        Me.panConsole.Controls.Add(Me.buAva, 0, 4)
        Me.panConsole.Name = "panConsole"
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
        'txtServer
        '
        Me.panHost.SetColumnSpan(Me.txtServer, 2)
        resources.ApplyResources(Me.txtServer, "txtServer")
        Me.txtServer.Name = "txtServer"
        '
        'labServer
        '
        resources.ApplyResources(Me.labServer, "labServer")
        Me.panHost.SetColumnSpan(Me.labServer, 2)
        Me.labServer.Name = "labServer"
        '
        'labBaseDN
        '
        resources.ApplyResources(Me.labBaseDN, "labBaseDN")
        Me.labBaseDN.Name = "labBaseDN"
        '
        'fraLogin
        '
        resources.ApplyResources(Me.fraLogin, "fraLogin")
        Me.fraLogin.Controls.Add(Me.panLogin)
        Me.fraLogin.Name = "fraLogin"
        Me.fraLogin.TabStop = False
        '
        'panLogin
        '
        resources.ApplyResources(Me.panLogin, "panLogin")
        Me.panLogin.Controls.Add(Me.comLogin, 0, 0)
        Me.panLogin.Controls.Add(Me.labUtente, 0, 1)
        Me.panLogin.Controls.Add(Me.txtUtente, 1, 1)
        Me.panLogin.Controls.Add(Me.labPassword, 0, 2)
        Me.panLogin.Controls.Add(Me.txtPassword, 1, 2)
        Me.panLogin.Name = "panLogin"
        '
        'txtPassword
        '
        resources.ApplyResources(Me.txtPassword, "txtPassword")
        Me.txtPassword.Name = "txtPassword"
        '
        'labPassword
        '
        resources.ApplyResources(Me.labPassword, "labPassword")
        Me.labPassword.Name = "labPassword"
        '
        'txtUtente
        '
        resources.ApplyResources(Me.txtUtente, "txtUtente")
        Me.txtUtente.Name = "txtUtente"
        '
        'labUtente
        '
        resources.ApplyResources(Me.labUtente, "labUtente")
        Me.labUtente.Name = "labUtente"
        '
        'comLogin
        '
        resources.ApplyResources(Me.comLogin, "comLogin")
        Me.panLogin.SetColumnSpan(Me.comLogin, 2)
        Me.comLogin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comLogin.FormattingEnabled = True
        Me.comLogin.Name = "comLogin"
        '
        'panDiagnosi
        '
        Me.panDiagnosi.Controls.Add(Me.tabDiagnostico)
        resources.ApplyResources(Me.panDiagnosi, "panDiagnosi")
        Me.panDiagnosi.Name = "panDiagnosi"
        Me.panDiagnosi.TabStop = False
        '
        'tabDiagnostico
        '
        resources.ApplyResources(Me.tabDiagnostico, "tabDiagnostico")
        Me.tabDiagnostico.Controls.Add(Me.buTestLogin, 0, 0)
        Me.tabDiagnostico.Controls.Add(Me.buTestCount, 1, 0)
        Me.tabDiagnostico.Name = "tabDiagnostico"
        '
        'buTestLogin
        '
        resources.ApplyResources(Me.buTestLogin, "buTestLogin")
        Me.buTestLogin.Name = "buTestLogin"
        Me.buTestLogin.UseVisualStyleBackColor = True
        '
        'buTestCount
        '
        resources.ApplyResources(Me.buTestCount, "buTestCount")
        Me.buTestCount.Name = "buTestCount"
        Me.buTestCount.UseVisualStyleBackColor = True
        '
        'txtPorta
        '
        resources.ApplyResources(Me.txtPorta, "txtPorta")
        Me.txtPorta.Name = "txtPorta"
        '
        'labPorta
        '
        resources.ApplyResources(Me.labPorta, "labPorta")
        Me.labPorta.Name = "labPorta"
        '
        'txtBaseDN
        '
        Me.panHost.SetColumnSpan(Me.txtBaseDN, 2)
        resources.ApplyResources(Me.txtBaseDN, "txtBaseDN")
        Me.txtBaseDN.Name = "txtBaseDN"
        '
        'panPwdType
        '
        resources.ApplyResources(Me.panPwdType, "panPwdType")
        Me.panPwdType.Controls.Add(Me.tabPwdType)
        Me.panPwdType.Name = "panPwdType"
        Me.panPwdType.TabStop = False
        '
        'tabPwdType
        '
        resources.ApplyResources(Me.tabPwdType, "tabPwdType")
        Me.tabPwdType.Controls.Add(Me.chePwdNull, 0, 0)
        Me.tabPwdType.Controls.Add(Me.chePwdPlain, 0, 1)
        Me.tabPwdType.Controls.Add(Me.chePwdCrypt, 0, 2)
        Me.tabPwdType.Controls.Add(Me.chePwdMD5, 1, 0)
        Me.tabPwdType.Controls.Add(Me.chePwdSHA1, 1, 1)
        Me.tabPwdType.Controls.Add(Me.chePwdSASL, 1, 2)
        Me.tabPwdType.Controls.Add(Me.chePwdSMD5, 2, 0)
        Me.tabPwdType.Controls.Add(Me.chePwdSSHA1, 2, 1)
        Me.tabPwdType.Controls.Add(Me.labUserField, 0, 3)
        Me.tabPwdType.Controls.Add(Me.txtUserField, 1, 3)
        Me.tabPwdType.Controls.Add(Me.labPassField, 0, 4)
        Me.tabPwdType.Controls.Add(Me.txtPassField, 1, 4)
        Me.tabPwdType.Name = "tabPwdType"
        '
        'txtPassField
        '
        resources.ApplyResources(Me.txtPassField, "txtPassField")
        Me.tabPwdType.SetColumnSpan(Me.txtPassField, 2)
        Me.txtPassField.Name = "txtPassField"
        '
        'txtUserField
        '
        resources.ApplyResources(Me.txtUserField, "txtUserField")
        Me.tabPwdType.SetColumnSpan(Me.txtUserField, 2)
        Me.txtUserField.Name = "txtUserField"
        '
        'labPassField
        '
        resources.ApplyResources(Me.labPassField, "labPassField")
        Me.labPassField.Name = "labPassField"
        '
        'labUserField
        '
        resources.ApplyResources(Me.labUserField, "labUserField")
        Me.labUserField.Name = "labUserField"
        '
        'chePwdSSHA1
        '
        resources.ApplyResources(Me.chePwdSSHA1, "chePwdSSHA1")
        Me.chePwdSSHA1.Name = "chePwdSSHA1"
        Me.chePwdSSHA1.UseVisualStyleBackColor = True
        '
        'chePwdNull
        '
        resources.ApplyResources(Me.chePwdNull, "chePwdNull")
        Me.chePwdNull.Name = "chePwdNull"
        Me.chePwdNull.UseVisualStyleBackColor = True
        '
        'chePwdSMD5
        '
        resources.ApplyResources(Me.chePwdSMD5, "chePwdSMD5")
        Me.chePwdSMD5.Name = "chePwdSMD5"
        Me.chePwdSMD5.UseVisualStyleBackColor = True
        '
        'chePwdPlain
        '
        resources.ApplyResources(Me.chePwdPlain, "chePwdPlain")
        Me.chePwdPlain.Name = "chePwdPlain"
        Me.chePwdPlain.UseVisualStyleBackColor = True
        '
        'chePwdSASL
        '
        resources.ApplyResources(Me.chePwdSASL, "chePwdSASL")
        Me.chePwdSASL.Name = "chePwdSASL"
        Me.chePwdSASL.UseVisualStyleBackColor = True
        '
        'chePwdCrypt
        '
        resources.ApplyResources(Me.chePwdCrypt, "chePwdCrypt")
        Me.chePwdCrypt.Name = "chePwdCrypt"
        Me.chePwdCrypt.UseVisualStyleBackColor = True
        '
        'chePwdSHA1
        '
        resources.ApplyResources(Me.chePwdSHA1, "chePwdSHA1")
        Me.chePwdSHA1.Name = "chePwdSHA1"
        Me.chePwdSHA1.UseVisualStyleBackColor = True
        '
        'chePwdMD5
        '
        resources.ApplyResources(Me.chePwdMD5, "chePwdMD5")
        Me.chePwdMD5.Name = "chePwdMD5"
        Me.chePwdMD5.UseVisualStyleBackColor = True
        '
        'tabMain
        '
        resources.ApplyResources(Me.tabMain, "tabMain")
        Me.tabMain.Controls.Add(Me.panHost, 0, 0)
        Me.tabMain.Controls.Add(Me.fraLogin, 0, 1)
        Me.tabMain.Controls.Add(Me.panPwdType, 0, 2)
        Me.tabMain.Controls.Add(Me.panDiagnosi, 0, 3)
        Me.tabMain.Name = "tabMain"
        '
        'panHost
        '
        resources.ApplyResources(Me.panHost, "panHost")
        Me.panHost.Controls.Add(Me.labServer, 0, 0)
        Me.panHost.Controls.Add(Me.txtServer, 0, 1)
        Me.panHost.Controls.Add(Me.labPorta, 2, 0)
        Me.panHost.Controls.Add(Me.txtPorta, 2, 1)
        Me.panHost.Controls.Add(Me.labBaseDN, 0, 2)
        Me.panHost.Controls.Add(Me.txtBaseDN, 1, 2)
        Me.panHost.Name = "panHost"
        '
        'buHelp
        '
        resources.ApplyResources(Me.buHelp, "buHelp")
        Me.buHelp.Name = "buHelp"
        Me.buHelp.UseVisualStyleBackColor = True
        '
        'frmConnectLDAP
        '
        Me.AcceptButton = Me.buOk
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.buCancel
        Me.Controls.Add(Me.tabMain)
        Me.Controls.Add(Me.panConsole)
        Me.Controls.Add(Me.panTitolo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConnectLDAP"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.panTitolo.ResumeLayout(False)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panConsole.ResumeLayout(False)
        Me.panConsole.PerformLayout()
        Me.fraLogin.ResumeLayout(False)
        Me.fraLogin.PerformLayout()
        Me.panLogin.ResumeLayout(False)
        Me.panLogin.PerformLayout()
        Me.panDiagnosi.ResumeLayout(False)
        Me.tabDiagnostico.ResumeLayout(False)
        Me.panPwdType.ResumeLayout(False)
        Me.panPwdType.PerformLayout()
        Me.tabPwdType.ResumeLayout(False)
        Me.tabPwdType.PerformLayout()
        Me.tabMain.ResumeLayout(False)
        Me.tabMain.PerformLayout()
        Me.panHost.ResumeLayout(False)
        Me.panHost.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents buAva As Button
    Friend WithEvents panTitolo As Panel
    Friend WithEvents labJunk As Label
    Friend WithEvents picIco As PictureBox
    Friend WithEvents panConsole As TableLayoutPanel
    Friend WithEvents buOk As Button
    Friend WithEvents buCancel As Button
    Friend WithEvents txtServer As TextBox
    Friend WithEvents labServer As Label
    Friend WithEvents labBaseDN As Label
    Friend WithEvents fraLogin As GroupBox
    Friend WithEvents panDiagnosi As GroupBox
    Friend WithEvents txtPorta As TextBox
    Friend WithEvents labPorta As Label
    Friend WithEvents txtBaseDN As TextBox
    Friend WithEvents panPwdType As GroupBox
    Friend WithEvents buTestCount As Button
    Friend WithEvents buTestLogin As Button
    Friend WithEvents chePwdPlain As CheckBox
    Friend WithEvents chePwdNull As CheckBox
    Friend WithEvents chePwdSSHA1 As CheckBox
    Friend WithEvents chePwdSMD5 As CheckBox
    Friend WithEvents chePwdSASL As CheckBox
    Friend WithEvents chePwdSHA1 As CheckBox
    Friend WithEvents chePwdMD5 As CheckBox
    Friend WithEvents chePwdCrypt As CheckBox
    Friend WithEvents panLogin As TableLayoutPanel
    Friend WithEvents txtPassword As TextBox
    Friend WithEvents labPassword As Label
    Friend WithEvents txtUtente As TextBox
    Friend WithEvents labUtente As Label
    Friend WithEvents comLogin As ComboBox
    Friend WithEvents tabPwdType As TableLayoutPanel
    Friend WithEvents txtPassField As TextBox
    Friend WithEvents txtUserField As TextBox
    Friend WithEvents labPassField As Label
    Friend WithEvents labUserField As Label
    Friend WithEvents tabMain As TableLayoutPanel
    Friend WithEvents panHost As TableLayoutPanel
    Friend WithEvents tabDiagnostico As TableLayoutPanel
    Friend WithEvents buHelp As Button
    Friend WithEvents hlpProv As HelpProvider
End Class
End Namespace
