Namespace Data
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFixProgress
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFixProgress))
        Me.buOk = New System.Windows.Forms.Button()
        Me.panTitolo = New System.Windows.Forms.Panel()
        Me.labJunk = New System.Windows.Forms.Label()
        Me.picIco = New System.Windows.Forms.PictureBox()
        Me.txtLog = New System.Windows.Forms.TextBox()
        Me.buCancel = New System.Windows.Forms.Button()
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.labLink01 = New System.Windows.Forms.LinkLabel()
        Me.pro2 = New Jallavik.Framework.UI.ucCustomProgressBar()
        Me.pro1 = New Jallavik.Framework.UI.ucCustomProgressBar()
        Me.panTitolo.SuspendLayout()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'buOk
        '
        resources.ApplyResources(Me.buOk, "buOk")
        Me.buOk.Name = "buOk"
        Me.buOk.UseVisualStyleBackColor = True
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
        resources.ApplyResources(Me.picIco, "picIco")
        Me.picIco.Name = "picIco"
        Me.picIco.TabStop = False
        '
        'txtLog
        '
        Me.panMain.SetColumnSpan(Me.txtLog, 3)
        resources.ApplyResources(Me.txtLog, "txtLog")
        Me.txtLog.Name = "txtLog"
        Me.txtLog.ReadOnly = True
        '
        'buCancel
        '
        Me.buCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.buCancel, "buCancel")
        Me.buCancel.Name = "buCancel"
        Me.buCancel.UseVisualStyleBackColor = True
        '
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.Controls.Add(Me.txtLog, 0, 0)
        Me.panMain.Controls.Add(Me.buOk, 1, 5)
        Me.panMain.Controls.Add(Me.buCancel, 2, 5)
        Me.panMain.Controls.Add(Me.labLink01, 0, 1)
        Me.panMain.Controls.Add(Me.pro2, 0, 3)
        Me.panMain.Controls.Add(Me.pro1, 0, 2)
        Me.panMain.Name = "panMain"
        '
        'labLink01
        '
        resources.ApplyResources(Me.labLink01, "labLink01")
        Me.panMain.SetColumnSpan(Me.labLink01, 3)
        Me.labLink01.Image = My.Resources.Resources.tbrSaves16
        Me.labLink01.Name = "labLink01"
        Me.labLink01.TabStop = True
        Me.labLink01.UseCompatibleTextRendering = True
        '
        'pro2
        '
        Me.panMain.SetColumnSpan(Me.pro2, 3)
        resources.ApplyResources(Me.pro2, "pro2")
        Me.pro2.Name = "pro2"
        '
        'pro1
        '
        Me.panMain.SetColumnSpan(Me.pro1, 3)
        resources.ApplyResources(Me.pro1, "pro1")
        Me.pro1.Maximum = 1
        Me.pro1.Name = "pro1"
        '
        'frmFixProgress
        '
        Me.AcceptButton = Me.buOk
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.buCancel
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.panTitolo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFixProgress"
        Me.panTitolo.ResumeLayout(False)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.panMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents buOk As Button
    Friend WithEvents panTitolo As Panel
    Friend WithEvents picIco As PictureBox
    Friend WithEvents labJunk As Label
    Friend WithEvents txtLog As System.Windows.Forms.TextBox
    Friend WithEvents pro1 As ucCustomProgressBar
    Friend WithEvents pro2 As ucCustomProgressBar
    Friend WithEvents buCancel As System.Windows.Forms.Button
    Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labLink01 As System.Windows.Forms.LinkLabel
End Class
End Namespace
