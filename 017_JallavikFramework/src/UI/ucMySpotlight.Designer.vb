Imports Jallavik.Framework.Enums

Namespace Jallavik.Framework.UI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucMySpotlight
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucMySpotlight))
        Me.panBordoSX = New System.Windows.Forms.Panel()
        Me.picFindSX = New System.Windows.Forms.PictureBox()
        Me.picFindDX = New System.Windows.Forms.PictureBox()
        Me.picFindMore = New System.Windows.Forms.PictureBox()
        Me.panCorpo = New System.Windows.Forms.Panel()
        Me.txtFind = New System.Windows.Forms.TextBox()
        Me.panBordoDX = New System.Windows.Forms.Panel()
        Me.picFindDel = New System.Windows.Forms.PictureBox()
        Me.panBordoSX.SuspendLayout()
        CType(Me.picFindSX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFindDX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFindMore, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panCorpo.SuspendLayout()
        Me.panBordoDX.SuspendLayout()
        CType(Me.picFindDel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panBordoSX
        '
        Me.panBordoSX.BackgroundImage = CType(resources.GetObject("panBordoSX.BackgroundImage"), System.Drawing.Image)
        Me.panBordoSX.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.panBordoSX.Controls.Add(Me.picFindSX)
        Me.panBordoSX.Controls.Add(Me.picFindDX)
        Me.panBordoSX.Controls.Add(Me.picFindMore)
        Me.panBordoSX.Location = New System.Drawing.Point(0, 0)
        Me.panBordoSX.Name = "panBordoSX"
        Me.panBordoSX.Size = New System.Drawing.Size(28, 21)
        Me.panBordoSX.TabIndex = 7
        '
        'picFindSX
        '
        Me.picFindSX.BackColor = System.Drawing.Color.Transparent
        Me.picFindSX.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picFindSX.Image = CType(resources.GetObject("picFindSX.Image"), System.Drawing.Image)
        Me.picFindSX.Location = New System.Drawing.Point(5, 4)
        Me.picFindSX.Name = "picFindSX"
        Me.picFindSX.Size = New System.Drawing.Size(16, 16)
        Me.picFindSX.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picFindSX.TabIndex = 12
        Me.picFindSX.TabStop = False
        '
        'picFindDX
        '
        Me.picFindDX.BackColor = System.Drawing.Color.Transparent
        Me.picFindDX.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picFindDX.Image = CType(resources.GetObject("picFindDX.Image"), System.Drawing.Image)
        Me.picFindDX.Location = New System.Drawing.Point(5, 4)
        Me.picFindDX.Name = "picFindDX"
        Me.picFindDX.Size = New System.Drawing.Size(16, 16)
        Me.picFindDX.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picFindDX.TabIndex = 5
        Me.picFindDX.TabStop = False
        Me.picFindDX.Visible = False
        '
        'picFindMore
        '
        Me.picFindMore.BackColor = System.Drawing.Color.Transparent
        Me.picFindMore.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picFindMore.Image = CType(resources.GetObject("picFindMore.Image"), System.Drawing.Image)
        Me.picFindMore.Location = New System.Drawing.Point(12, 4)
        Me.picFindMore.Name = "picFindMore"
        Me.picFindMore.Size = New System.Drawing.Size(16, 16)
        Me.picFindMore.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picFindMore.TabIndex = 13
        Me.picFindMore.TabStop = False
        Me.picFindMore.Visible = False
        '
        'panCorpo
        '
        Me.panCorpo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panCorpo.BackgroundImage = CType(resources.GetObject("panCorpo.BackgroundImage"), System.Drawing.Image)
        Me.panCorpo.Controls.Add(Me.txtFind)
        Me.panCorpo.Location = New System.Drawing.Point(28, 0)
        Me.panCorpo.Name = "panCorpo"
        Me.panCorpo.Size = New System.Drawing.Size(376, 21)
        Me.panCorpo.TabIndex = 8
        '
        'txtFind
        '
        Me.txtFind.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFind.BackColor = System.Drawing.Color.White
        Me.txtFind.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtFind.Location = New System.Drawing.Point(0, 3)
        Me.txtFind.MaxLength = 50
        Me.txtFind.Name = "txtFind"
        Me.txtFind.Size = New System.Drawing.Size(376, 14)
        Me.txtFind.TabIndex = 0
        '
        'panBordoDX
        '
        Me.panBordoDX.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panBordoDX.BackgroundImage = CType(resources.GetObject("panBordoDX.BackgroundImage"), System.Drawing.Image)
        Me.panBordoDX.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.panBordoDX.Controls.Add(Me.picFindDel)
        Me.panBordoDX.Location = New System.Drawing.Point(404, 0)
        Me.panBordoDX.Name = "panBordoDX"
        Me.panBordoDX.Size = New System.Drawing.Size(21, 21)
        Me.panBordoDX.TabIndex = 9
        '
        'picFindDel
        '
        Me.picFindDel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picFindDel.BackColor = System.Drawing.Color.Transparent
        Me.picFindDel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picFindDel.Image = CType(resources.GetObject("picFindDel.Image"), System.Drawing.Image)
        Me.picFindDel.Location = New System.Drawing.Point(2, 3)
        Me.picFindDel.Name = "picFindDel"
        Me.picFindDel.Size = New System.Drawing.Size(16, 16)
        Me.picFindDel.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picFindDel.TabIndex = 11
        Me.picFindDel.TabStop = False
        Me.picFindDel.Visible = False
        '
        'ucMySpotlight
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Controls.Add(Me.panBordoDX)
        Me.Controls.Add(Me.panCorpo)
        Me.Controls.Add(Me.panBordoSX)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "ucMySpotlight"
        Me.Size = New System.Drawing.Size(426, 21)
        Me.panBordoSX.ResumeLayout(False)
        Me.panBordoSX.PerformLayout()
        CType(Me.picFindSX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFindDX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFindMore, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panCorpo.ResumeLayout(False)
        Me.panCorpo.PerformLayout()
        Me.panBordoDX.ResumeLayout(False)
        Me.panBordoDX.PerformLayout()
        CType(Me.picFindDel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panBordoSX As System.Windows.Forms.Panel
    Friend WithEvents panCorpo As System.Windows.Forms.Panel
    Friend WithEvents panBordoDX As System.Windows.Forms.Panel
    Friend WithEvents picFindMore As System.Windows.Forms.PictureBox
    Friend WithEvents picFindSX As System.Windows.Forms.PictureBox
    Friend WithEvents picFindDX As System.Windows.Forms.PictureBox
    Friend WithEvents picFindDel As System.Windows.Forms.PictureBox
    Friend WithEvents txtFind As System.Windows.Forms.TextBox

End Class
End Namespace
