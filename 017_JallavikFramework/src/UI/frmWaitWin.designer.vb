Namespace Jallavik.Framework.UI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWaitWin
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWaitWin))
        Me.panMain = New System.Windows.Forms.Panel
        Me.labInfo = New System.Windows.Forms.Label
        Me.panTitolo = New System.Windows.Forms.Panel
        Me.picIco = New System.Windows.Forms.PictureBox
        Me.labJunk = New System.Windows.Forms.Label
        Me.panMain.SuspendLayout()
        Me.panTitolo.SuspendLayout()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.BackColor = System.Drawing.Color.White
        Me.panMain.Controls.Add(Me.labInfo)
        Me.panMain.Controls.Add(Me.panTitolo)
        Me.panMain.Name = "panMain"
        '
        'labInfo
        '
        resources.ApplyResources(Me.labInfo, "labInfo")
        Me.labInfo.ImageKey = Nothing
        Me.labInfo.Name = "labInfo"
        '
        'panTitolo
        '
        resources.ApplyResources(Me.panTitolo, "panTitolo")
        Me.panTitolo.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panTitolo.Controls.Add(Me.picIco)
        Me.panTitolo.Controls.Add(Me.labJunk)
        Me.panTitolo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panTitolo.Name = "panTitolo"
        '
        'picIco
        '
        resources.ApplyResources(Me.picIco, "picIco")
        Me.picIco.BackColor = System.Drawing.Color.Transparent
        Me.picIco.BackgroundImage = My.Resources.Resources.waits32
        Me.picIco.Name = "picIco"
        Me.picIco.TabStop = False
        '
        'labJunk
        '
        resources.ApplyResources(Me.labJunk, "labJunk")
        Me.labJunk.BackColor = System.Drawing.Color.Transparent
        Me.labJunk.ImageKey = Nothing
        Me.labJunk.Name = "labJunk"
        '
        'frmWaitWin
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gray
        Me.Controls.Add(Me.panMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWaitWin"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.TopMost = True
        Me.panMain.ResumeLayout(False)
        Me.panTitolo.ResumeLayout(False)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panMain As System.Windows.Forms.Panel
    Friend WithEvents panTitolo As System.Windows.Forms.Panel
    Friend WithEvents picIco As System.Windows.Forms.PictureBox
    Protected Friend WithEvents labJunk As System.Windows.Forms.Label
    Protected Friend WithEvents labInfo As System.Windows.Forms.Label
End Class
End Namespace
