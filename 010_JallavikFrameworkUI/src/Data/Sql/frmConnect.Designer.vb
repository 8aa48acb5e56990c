Namespace Data.Sql
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConnect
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConnect))
        Me.buAva = New System.Windows.Forms.Button()
        Me.panTitolo = New System.Windows.Forms.Panel()
        Me.labJunk = New System.Windows.Forms.Label()
        Me.picIco = New System.Windows.Forms.PictureBox()
        Me.panConsole = New System.Windows.Forms.TableLayoutPanel()
        Me.buHelp = New System.Windows.Forms.Button()
        Me.buOk = New System.Windows.Forms.Button()
        Me.buCancel = New System.Windows.Forms.Button()
        Me.txtServer = New System.Windows.Forms.TextBox()
        Me.labServer = New System.Windows.Forms.Label()
        Me.fraLogin = New System.Windows.Forms.GroupBox()
        Me.tabLogin = New System.Windows.Forms.TableLayoutPanel()
        Me.comLogin = New System.Windows.Forms.ComboBox()
        Me.labUtente = New System.Windows.Forms.Label()
        Me.txtUtente = New System.Windows.Forms.TextBox()
        Me.labPassword = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.panDiagnosi = New System.Windows.Forms.GroupBox()
        Me.tabDiagnosi = New System.Windows.Forms.TableLayoutPanel()
        Me.txtDiagnosi = New System.Windows.Forms.TextBox()
        Me.labDiagnosi = New System.Windows.Forms.Label()
        Me.tabMain = New System.Windows.Forms.TableLayoutPanel()
        Me.panHint = New System.Windows.Forms.TableLayoutPanel()
        Me.picHint = New System.Windows.Forms.PictureBox()
        Me.lnkHint = New System.Windows.Forms.LinkLabel()
        Me.hlpProv = New System.Windows.Forms.HelpProvider()
        Me.panTitolo.SuspendLayout()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panConsole.SuspendLayout()
        Me.fraLogin.SuspendLayout()
        Me.tabLogin.SuspendLayout()
        Me.panDiagnosi.SuspendLayout()
        Me.tabDiagnosi.SuspendLayout()
        Me.tabMain.SuspendLayout()
        Me.panHint.SuspendLayout()
        CType(Me.picHint, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'buAva
        '
        resources.ApplyResources(Me.buAva, "buAva")
        Me.buAva.Name = "buAva"
        Me.hlpProv.SetShowHelp(Me.buAva, CType(resources.GetObject("buAva.ShowHelp"), Boolean))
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
        Me.panConsole.Controls.Add(Me.buAva, 0, 4)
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
        'buOk
        '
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
        'txtServer
        '
        resources.ApplyResources(Me.txtServer, "txtServer")
        Me.txtServer.Name = "txtServer"
        Me.hlpProv.SetShowHelp(Me.txtServer, CType(resources.GetObject("txtServer.ShowHelp"), Boolean))
        '
        'labServer
        '
        resources.ApplyResources(Me.labServer, "labServer")
        Me.labServer.Name = "labServer"
        Me.hlpProv.SetShowHelp(Me.labServer, CType(resources.GetObject("labServer.ShowHelp"), Boolean))
        '
        'fraLogin
        '
        resources.ApplyResources(Me.fraLogin, "fraLogin")
        Me.fraLogin.Controls.Add(Me.tabLogin)
        Me.fraLogin.Name = "fraLogin"
        Me.hlpProv.SetShowHelp(Me.fraLogin, CType(resources.GetObject("fraLogin.ShowHelp"), Boolean))
        Me.fraLogin.TabStop = False
        '
        'tabLogin
        '
        resources.ApplyResources(Me.tabLogin, "tabLogin")
        Me.tabLogin.Controls.Add(Me.comLogin, 0, 0)
        Me.tabLogin.Controls.Add(Me.labUtente, 0, 1)
        Me.tabLogin.Controls.Add(Me.txtUtente, 1, 1)
        Me.tabLogin.Controls.Add(Me.labPassword, 0, 2)
        Me.tabLogin.Controls.Add(Me.txtPassword, 1, 2)
        Me.tabLogin.Name = "tabLogin"
        Me.hlpProv.SetShowHelp(Me.tabLogin, CType(resources.GetObject("tabLogin.ShowHelp"), Boolean))
        '
        'comLogin
        '
        Me.tabLogin.SetColumnSpan(Me.comLogin, 2)
        resources.ApplyResources(Me.comLogin, "comLogin")
        Me.comLogin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comLogin.FormattingEnabled = True
        Me.comLogin.Items.AddRange(New Object() {resources.GetString("comLogin.Items"), resources.GetString("comLogin.Items1")})
        Me.comLogin.Name = "comLogin"
        Me.hlpProv.SetShowHelp(Me.comLogin, CType(resources.GetObject("comLogin.ShowHelp"), Boolean))
        '
        'labUtente
        '
        resources.ApplyResources(Me.labUtente, "labUtente")
        Me.labUtente.Name = "labUtente"
        Me.hlpProv.SetShowHelp(Me.labUtente, CType(resources.GetObject("labUtente.ShowHelp"), Boolean))
        '
        'txtUtente
        '
        resources.ApplyResources(Me.txtUtente, "txtUtente")
        Me.txtUtente.Name = "txtUtente"
        Me.hlpProv.SetShowHelp(Me.txtUtente, CType(resources.GetObject("txtUtente.ShowHelp"), Boolean))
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
        Me.hlpProv.SetShowHelp(Me.txtPassword, CType(resources.GetObject("txtPassword.ShowHelp"), Boolean))
        '
        'panDiagnosi
        '
        Me.panDiagnosi.Controls.Add(Me.tabDiagnosi)
        resources.ApplyResources(Me.panDiagnosi, "panDiagnosi")
        Me.panDiagnosi.Name = "panDiagnosi"
        Me.hlpProv.SetShowHelp(Me.panDiagnosi, CType(resources.GetObject("panDiagnosi.ShowHelp"), Boolean))
        Me.panDiagnosi.TabStop = False
        '
        'tabDiagnosi
        '
        resources.ApplyResources(Me.tabDiagnosi, "tabDiagnosi")
        Me.tabDiagnosi.Controls.Add(Me.txtDiagnosi, 0, 1)
        Me.tabDiagnosi.Controls.Add(Me.labDiagnosi, 0, 0)
        Me.tabDiagnosi.Name = "tabDiagnosi"
        Me.hlpProv.SetShowHelp(Me.tabDiagnosi, CType(resources.GetObject("tabDiagnosi.ShowHelp"), Boolean))
        '
        'txtDiagnosi
        '
        resources.ApplyResources(Me.txtDiagnosi, "txtDiagnosi")
        Me.txtDiagnosi.Name = "txtDiagnosi"
        Me.txtDiagnosi.ReadOnly = True
        Me.hlpProv.SetShowHelp(Me.txtDiagnosi, CType(resources.GetObject("txtDiagnosi.ShowHelp"), Boolean))
        '
        'labDiagnosi
        '
        resources.ApplyResources(Me.labDiagnosi, "labDiagnosi")
        Me.labDiagnosi.Name = "labDiagnosi"
        Me.hlpProv.SetShowHelp(Me.labDiagnosi, CType(resources.GetObject("labDiagnosi.ShowHelp"), Boolean))
        '
        'tabMain
        '
        resources.ApplyResources(Me.tabMain, "tabMain")
        Me.tabMain.Controls.Add(Me.labServer, 0, 0)
        Me.tabMain.Controls.Add(Me.txtServer, 0, 1)
        Me.tabMain.Controls.Add(Me.fraLogin, 0, 3)
        Me.tabMain.Controls.Add(Me.panDiagnosi, 0, 4)
        Me.tabMain.Controls.Add(Me.panHint, 0, 2)
        Me.tabMain.Name = "tabMain"
        Me.hlpProv.SetShowHelp(Me.tabMain, CType(resources.GetObject("tabMain.ShowHelp"), Boolean))
        '
        'panHint
        '
        resources.ApplyResources(Me.panHint, "panHint")
        Me.panHint.BackColor = System.Drawing.SystemColors.Info
        Me.panHint.Controls.Add(Me.picHint, 0, 0)
        Me.panHint.Controls.Add(Me.lnkHint, 1, 0)
        Me.panHint.Name = "panHint"
        Me.hlpProv.SetShowHelp(Me.panHint, CType(resources.GetObject("panHint.ShowHelp"), Boolean))
        '
        'picHint
        '
        resources.ApplyResources(Me.picHint, "picHint")
        Me.picHint.Name = "picHint"
        Me.hlpProv.SetShowHelp(Me.picHint, CType(resources.GetObject("picHint.ShowHelp"), Boolean))
        Me.picHint.TabStop = False
        '
        'lnkHint
        '
        resources.ApplyResources(Me.lnkHint, "lnkHint")
        Me.lnkHint.Name = "lnkHint"
        Me.hlpProv.SetShowHelp(Me.lnkHint, CType(resources.GetObject("lnkHint.ShowHelp"), Boolean))
        '
        'frmConnect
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
        Me.Name = "frmConnect"
        Me.hlpProv.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.panTitolo.ResumeLayout(False)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panConsole.ResumeLayout(False)
        Me.panConsole.PerformLayout()
        Me.fraLogin.ResumeLayout(False)
        Me.fraLogin.PerformLayout()
        Me.tabLogin.ResumeLayout(False)
        Me.tabLogin.PerformLayout()
        Me.panDiagnosi.ResumeLayout(False)
        Me.panDiagnosi.PerformLayout()
        Me.tabDiagnosi.ResumeLayout(False)
        Me.tabDiagnosi.PerformLayout()
        Me.tabMain.ResumeLayout(False)
        Me.tabMain.PerformLayout()
        Me.panHint.ResumeLayout(False)
        Me.panHint.PerformLayout()
        CType(Me.picHint, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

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
    Friend WithEvents fraLogin As GroupBox
    Friend WithEvents comLogin As ComboBox
    Friend WithEvents txtPassword As TextBox
    Friend WithEvents labPassword As Label
    Friend WithEvents labUtente As Label
    Friend WithEvents txtUtente As TextBox
    Friend WithEvents panDiagnosi As GroupBox
    Friend WithEvents labDiagnosi As Label
    Friend WithEvents txtDiagnosi As TextBox
    Friend WithEvents tabMain As TableLayoutPanel
    Friend WithEvents tabDiagnosi As TableLayoutPanel
    Friend WithEvents tabLogin As TableLayoutPanel
    Friend WithEvents panHint As TableLayoutPanel
    Friend WithEvents picHint As PictureBox
    Friend WithEvents lnkHint As LinkLabel
    Friend WithEvents buHelp As Button
    Friend WithEvents hlpProv As HelpProvider
End Class
End Namespace
