<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmToolMCDato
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmToolMCDato))
        Me.panTitolo = New System.Windows.Forms.Panel()
        Me.labJunk = New System.Windows.Forms.Label()
        Me.picIco = New System.Windows.Forms.PictureBox()
        Me.buOk = New System.Windows.Forms.Button()
        Me.buCancel = New System.Windows.Forms.Button()
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.labDato = New System.Windows.Forms.Label()
        Me.comDato = New System.Windows.Forms.ComboBox()
        Me.labValore = New System.Windows.Forms.Label()
        Me.txtValore = New System.Windows.Forms.TextBox()
        Me.panConsole = New System.Windows.Forms.TableLayoutPanel()
        Me.panTitolo.SuspendLayout()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.picIco.BackgroundImage = My.Resources.Resources.tbrPros32
        resources.ApplyResources(Me.picIco, "picIco")
        Me.picIco.Name = "picIco"
        Me.picIco.TabStop = False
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
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.Controls.Add(Me.labDato, 0, 0)
        Me.panMain.Controls.Add(Me.comDato, 1, 0)
        Me.panMain.Controls.Add(Me.labValore, 0, 1)
        Me.panMain.Controls.Add(Me.txtValore, 1, 1)
        Me.panMain.Name = "panMain"
        '
        'labDato
        '
        resources.ApplyResources(Me.labDato, "labDato")
        Me.labDato.Name = "labDato"
        '
        'comDato
        '
        resources.ApplyResources(Me.comDato, "comDato")
        Me.comDato.FormattingEnabled = True
        Me.comDato.Name = "comDato"
        '
        'labValore
        '
        resources.ApplyResources(Me.labValore, "labValore")
        Me.labValore.Name = "labValore"
        '
        'txtValore
        '
        resources.ApplyResources(Me.txtValore, "txtValore")
        Me.txtValore.Name = "txtValore"
        '
        'panConsole
        '
        resources.ApplyResources(Me.panConsole, "panConsole")
        Me.panConsole.Controls.Add(Me.buOk, 1, 0)
        Me.panConsole.Controls.Add(Me.buCancel, 2, 0)
        Me.panConsole.Name = "panConsole"
        '
        'frmToolMCDato
        '
        Me.AcceptButton = Me.buOk
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.buCancel
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.panConsole)
        Me.Controls.Add(Me.panTitolo)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmToolMCDato"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.panTitolo.ResumeLayout(False)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.panMain.PerformLayout()
        Me.panConsole.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Protected WithEvents panTitolo As System.Windows.Forms.Panel
    Protected WithEvents labJunk As System.Windows.Forms.Label
    Protected WithEvents picIco As System.Windows.Forms.PictureBox
    Protected WithEvents buOk As System.Windows.Forms.Button
    Protected WithEvents buCancel As System.Windows.Forms.Button
    Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labDato As System.Windows.Forms.Label
    Friend WithEvents comDato As System.Windows.Forms.ComboBox
    Friend WithEvents labValore As System.Windows.Forms.Label
    Friend WithEvents txtValore As System.Windows.Forms.TextBox
    Friend WithEvents panConsole As System.Windows.Forms.TableLayoutPanel
End Class
