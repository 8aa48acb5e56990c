Namespace Nduja
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegistra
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRegistra))
        Me.panTitolo = New System.Windows.Forms.Panel()
        Me.labJunk = New System.Windows.Forms.Label()
        Me.picIco = New System.Windows.Forms.PictureBox()
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.labWelcome = New Jallavik.Framework.UI.HtmlRenderer.WinForms.HtmlPanel()
        Me.panCode = New System.Windows.Forms.TableLayoutPanel()
        Me.labUsername = New System.Windows.Forms.Label()
        Me.txtUsername = New System.Windows.Forms.TextBox()
        Me.labPassword = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.lnkForgot = New System.Windows.Forms.LinkLabel()
        Me.lnkProxy = New System.Windows.Forms.LinkLabel()
        Me.panBarber = New System.Windows.Forms.TableLayoutPanel()
        Me.labBarber = New System.Windows.Forms.Label()
        Me.picBarberBar = New System.Windows.Forms.PictureBox()
        Me.labOperation = New System.Windows.Forms.Label()
        Me.panConsole = New System.Windows.Forms.TableLayoutPanel()
        Me.buOk = New System.Windows.Forms.Button()
        Me.buCancel = New System.Windows.Forms.Button()
        Me.buHelp = New System.Windows.Forms.Button()
        Me.hlpProv = New System.Windows.Forms.HelpProvider()
        Me.panTitolo.SuspendLayout()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.SuspendLayout()
        Me.panCode.SuspendLayout()
        Me.panBarber.SuspendLayout()
        CType(Me.picBarberBar, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.Controls.Add(Me.labWelcome, 0, 0)
        Me.panMain.Controls.Add(Me.panCode, 0, 1)
        Me.panMain.Controls.Add(Me.panBarber, 0, 2)
        Me.panMain.Controls.Add(Me.panConsole, 0, 3)
        Me.panMain.Name = "panMain"
        Me.hlpProv.SetShowHelp(Me.panMain, CType(resources.GetObject("panMain.ShowHelp"), Boolean))
        '
        'labWelcome
        '
        resources.ApplyResources(Me.labWelcome, "labWelcome")
        Me.labWelcome.BackColor = System.Drawing.SystemColors.Control
        Me.labWelcome.Name = "labWelcome"
        Me.hlpProv.SetShowHelp(Me.labWelcome, CType(resources.GetObject("labWelcome.ShowHelp"), Boolean))
        '
        'panCode
        '
        resources.ApplyResources(Me.panCode, "panCode")
        Me.panCode.Controls.Add(Me.labUsername, 1, 0)
        Me.panCode.Controls.Add(Me.txtUsername, 2, 0)
        Me.panCode.Controls.Add(Me.labPassword, 1, 1)
        Me.panCode.Controls.Add(Me.txtPassword, 2, 1)
        Me.panCode.Controls.Add(Me.lnkForgot, 2, 2)
        Me.panCode.Controls.Add(Me.lnkProxy, 2, 3)
        Me.panCode.Name = "panCode"
        Me.hlpProv.SetShowHelp(Me.panCode, CType(resources.GetObject("panCode.ShowHelp"), Boolean))
        '
        'labUsername
        '
        resources.ApplyResources(Me.labUsername, "labUsername")
        Me.labUsername.Name = "labUsername"
        Me.hlpProv.SetShowHelp(Me.labUsername, CType(resources.GetObject("labUsername.ShowHelp"), Boolean))
        '
        'txtUsername
        '
        Me.txtUsername.CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
        resources.ApplyResources(Me.txtUsername, "txtUsername")
        Me.txtUsername.Name = "txtUsername"
        Me.hlpProv.SetShowHelp(Me.txtUsername, CType(resources.GetObject("txtUsername.ShowHelp"), Boolean))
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
        'lnkForgot
        '
        resources.ApplyResources(Me.lnkForgot, "lnkForgot")
        Me.lnkForgot.BackColor = System.Drawing.Color.Transparent
        Me.lnkForgot.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnkForgot.Image = My.Resources.Resources.tbrHelps16
        Me.lnkForgot.Name = "lnkForgot"
        Me.hlpProv.SetShowHelp(Me.lnkForgot, CType(resources.GetObject("lnkForgot.ShowHelp"), Boolean))
        Me.lnkForgot.TabStop = True
        '
        'lnkProxy
        '
        resources.ApplyResources(Me.lnkProxy, "lnkProxy")
        Me.lnkProxy.BackColor = System.Drawing.Color.Transparent
        Me.lnkProxy.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lnkProxy.Image = My.Resources.Resources.Proxys16
        Me.lnkProxy.Name = "lnkProxy"
        Me.hlpProv.SetShowHelp(Me.lnkProxy, CType(resources.GetObject("lnkProxy.ShowHelp"), Boolean))
        Me.lnkProxy.TabStop = True
        '
        'panBarber
        '
        resources.ApplyResources(Me.panBarber, "panBarber")
        Me.panBarber.Controls.Add(Me.labBarber, 1, 1)
        Me.panBarber.Controls.Add(Me.picBarberBar, 1, 3)
        Me.panBarber.Controls.Add(Me.labOperation, 1, 2)
        Me.panBarber.Name = "panBarber"
        Me.hlpProv.SetShowHelp(Me.panBarber, CType(resources.GetObject("panBarber.ShowHelp"), Boolean))
        '
        'labBarber
        '
        resources.ApplyResources(Me.labBarber, "labBarber")
        Me.labBarber.BackColor = System.Drawing.Color.Transparent
        Me.labBarber.Name = "labBarber"
        Me.hlpProv.SetShowHelp(Me.labBarber, CType(resources.GetObject("labBarber.ShowHelp"), Boolean))
        '
        'picBarberBar
        '
        resources.ApplyResources(Me.picBarberBar, "picBarberBar")
        Me.picBarberBar.Name = "picBarberBar"
        Me.hlpProv.SetShowHelp(Me.picBarberBar, CType(resources.GetObject("picBarberBar.ShowHelp"), Boolean))
        Me.picBarberBar.TabStop = False
        '
        'labOperation
        '
        resources.ApplyResources(Me.labOperation, "labOperation")
        Me.labOperation.Name = "labOperation"
        Me.hlpProv.SetShowHelp(Me.labOperation, CType(resources.GetObject("labOperation.ShowHelp"), Boolean))
        '
        'panConsole
        '
        resources.ApplyResources(Me.panConsole, "panConsole")
        Me.panConsole.Controls.Add(Me.buOk, 3, 0)
        Me.panConsole.Controls.Add(Me.buCancel, 4, 0)
        Me.panConsole.Controls.Add(Me.buHelp, 1, 0)
        Me.panConsole.Name = "panConsole"
        Me.hlpProv.SetShowHelp(Me.panConsole, CType(resources.GetObject("panConsole.ShowHelp"), Boolean))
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
        resources.ApplyResources(Me.buCancel, "buCancel")
        Me.buCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.buCancel.Name = "buCancel"
        Me.hlpProv.SetShowHelp(Me.buCancel, CType(resources.GetObject("buCancel.ShowHelp"), Boolean))
        Me.buCancel.UseVisualStyleBackColor = True
        '
        'buHelp
        '
        resources.ApplyResources(Me.buHelp, "buHelp")
        Me.buHelp.Name = "buHelp"
        Me.hlpProv.SetShowHelp(Me.buHelp, CType(resources.GetObject("buHelp.ShowHelp"), Boolean))
        Me.buHelp.UseVisualStyleBackColor = True
        '
        'frmRegistra
        '
        Me.AcceptButton = Me.buOk
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.buCancel
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.panTitolo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRegistra"
        Me.hlpProv.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.panTitolo.ResumeLayout(False)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.panMain.PerformLayout()
        Me.panCode.ResumeLayout(False)
        Me.panCode.PerformLayout()
        Me.panBarber.ResumeLayout(False)
        Me.panBarber.PerformLayout()
        CType(Me.picBarberBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panConsole.ResumeLayout(False)
        Me.panConsole.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panTitolo As System.Windows.Forms.Panel
    Friend WithEvents labJunk As System.Windows.Forms.Label
    Friend WithEvents picIco As System.Windows.Forms.PictureBox
    Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents panCode As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtUsername As System.Windows.Forms.TextBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents labUsername As System.Windows.Forms.Label
    Friend WithEvents labPassword As System.Windows.Forms.Label
    Friend WithEvents lnkForgot As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkProxy As System.Windows.Forms.LinkLabel
    Friend WithEvents panConsole As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents buHelp As System.Windows.Forms.Button
    Friend WithEvents buCancel As System.Windows.Forms.Button
    Friend WithEvents buOk As System.Windows.Forms.Button
    Friend WithEvents panBarber As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labBarber As System.Windows.Forms.Label
    Friend WithEvents picBarberBar As System.Windows.Forms.PictureBox
    Friend WithEvents labOperation As System.Windows.Forms.Label
    Friend WithEvents labWelcome As Jallavik.Framework.UI.HtmlRenderer.WinForms.HtmlPanel
    Friend WithEvents hlpProv As System.Windows.Forms.HelpProvider
End Class
End Namespace
