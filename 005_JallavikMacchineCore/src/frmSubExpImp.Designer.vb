<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSubExpImp
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSubExpImp))
        Me.panTitolo = New System.Windows.Forms.Panel()
        Me.labJunk = New System.Windows.Forms.Label()
        Me.picIco = New System.Windows.Forms.PictureBox()
        Me.cheSubPericoli = New System.Windows.Forms.CheckBox()
        Me.cheSubCartelli = New System.Windows.Forms.CheckBox()
        Me.cheSubFT = New System.Windows.Forms.CheckBox()
        Me.cheSubAzienda = New System.Windows.Forms.CheckBox()
        Me.fraSubAS = New System.Windows.Forms.GroupBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.labSubAS = New System.Windows.Forms.Label()
        Me.fraSubBLOB = New System.Windows.Forms.GroupBox()
        Me.labSubBLOB = New System.Windows.Forms.Label()
        Me.buOk = New System.Windows.Forms.Button()
        Me.panTitolo.SuspendLayout()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraSubAS.SuspendLayout()
        Me.fraSubBLOB.SuspendLayout()
        Me.SuspendLayout()
        '
        'panTitolo
        '
        resources.ApplyResources(Me.panTitolo, "panTitolo")
        Me.panTitolo.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panTitolo.Controls.Add(Me.labJunk)
        Me.panTitolo.Controls.Add(Me.picIco)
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
        resources.ApplyResources(Me.picIco, "picIco")
        Me.picIco.BackColor = System.Drawing.Color.Transparent
        Me.picIco.BackgroundImage = Global.Jallavik.Macchine.Core.Resources.Resources.imps32
        Me.picIco.Name = "picIco"
        Me.picIco.TabStop = False
        '
        'cheSubPericoli
        '
        resources.ApplyResources(Me.cheSubPericoli, "cheSubPericoli")
        Me.cheSubPericoli.Name = "cheSubPericoli"
        Me.cheSubPericoli.Tag = "norPericolo"
        Me.cheSubPericoli.UseVisualStyleBackColor = True
        '
        'cheSubCartelli
        '
        resources.ApplyResources(Me.cheSubCartelli, "cheSubCartelli")
        Me.cheSubCartelli.Name = "cheSubCartelli"
        Me.cheSubCartelli.Tag = "norCartello"
        Me.cheSubCartelli.UseVisualStyleBackColor = True
        '
        'cheSubFT
        '
        resources.ApplyResources(Me.cheSubFT, "cheSubFT")
        Me.cheSubFT.Name = "cheSubFT"
        Me.cheSubFT.Tag = "fraBLOB"
        Me.cheSubFT.UseVisualStyleBackColor = True
        '
        'cheSubAzienda
        '
        resources.ApplyResources(Me.cheSubAzienda, "cheSubAzienda")
        Me.cheSubAzienda.Name = "cheSubAzienda"
        Me.cheSubAzienda.Tag = "AziendaLogo"
        Me.cheSubAzienda.UseVisualStyleBackColor = True
        '
        'fraSubAS
        '
        resources.ApplyResources(Me.fraSubAS, "fraSubAS")
        Me.fraSubAS.Controls.Add(Me.CheckBox1)
        Me.fraSubAS.Controls.Add(Me.labSubAS)
        Me.fraSubAS.Controls.Add(Me.cheSubPericoli)
        Me.fraSubAS.Controls.Add(Me.cheSubCartelli)
        Me.fraSubAS.Name = "fraSubAS"
        Me.fraSubAS.TabStop = False
        '
        'CheckBox1
        '
        resources.ApplyResources(Me.CheckBox1, "CheckBox1")
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Tag = "Norma"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'labSubAS
        '
        resources.ApplyResources(Me.labSubAS, "labSubAS")
        Me.labSubAS.Name = "labSubAS"
        '
        'fraSubBLOB
        '
        resources.ApplyResources(Me.fraSubBLOB, "fraSubBLOB")
        Me.fraSubBLOB.Controls.Add(Me.labSubBLOB)
        Me.fraSubBLOB.Controls.Add(Me.cheSubFT)
        Me.fraSubBLOB.Controls.Add(Me.cheSubAzienda)
        Me.fraSubBLOB.Name = "fraSubBLOB"
        Me.fraSubBLOB.TabStop = False
        '
        'labSubBLOB
        '
        resources.ApplyResources(Me.labSubBLOB, "labSubBLOB")
        Me.labSubBLOB.Name = "labSubBLOB"
        '
        'buOk
        '
        resources.ApplyResources(Me.buOk, "buOk")
        Me.buOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.buOk.Name = "buOk"
        Me.buOk.UseVisualStyleBackColor = True
        '
        'frmSubExpImp
        '
        Me.AcceptButton = Me.buOk
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.buOk)
        Me.Controls.Add(Me.fraSubAS)
        Me.Controls.Add(Me.fraSubBLOB)
        Me.Controls.Add(Me.panTitolo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSubExpImp"
        Me.panTitolo.ResumeLayout(False)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraSubAS.ResumeLayout(False)
        Me.fraSubAS.PerformLayout()
        Me.fraSubBLOB.ResumeLayout(False)
        Me.fraSubBLOB.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Protected WithEvents panTitolo As System.Windows.Forms.Panel
    Protected WithEvents labJunk As System.Windows.Forms.Label
    Protected WithEvents picIco As System.Windows.Forms.PictureBox
    Friend WithEvents cheSubPericoli As System.Windows.Forms.CheckBox
    Friend WithEvents cheSubCartelli As System.Windows.Forms.CheckBox
    Friend WithEvents cheSubFT As System.Windows.Forms.CheckBox
    Friend WithEvents cheSubAzienda As System.Windows.Forms.CheckBox
    Friend WithEvents fraSubAS As System.Windows.Forms.GroupBox
    Friend WithEvents fraSubBLOB As System.Windows.Forms.GroupBox
    Protected WithEvents buOk As System.Windows.Forms.Button
    Friend WithEvents labSubAS As System.Windows.Forms.Label
    Friend WithEvents labSubBLOB As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
End Class
