Namespace WinManager.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPro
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPro))
        Me.buOk = New System.Windows.Forms.Button()
        Me.buHelp = New System.Windows.Forms.Button()
        Me.buCancel = New System.Windows.Forms.Button()
        Me.panTitolo = New System.Windows.Forms.Panel()
        Me.labJunk = New System.Windows.Forms.Label()
        Me.picIco = New System.Windows.Forms.PictureBox()
        Me.tipError = New System.Windows.Forms.ToolTip(Me.components)
        Me.panConsole = New System.Windows.Forms.TableLayoutPanel()
        Me.errProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.hlpProv = New System.Windows.Forms.HelpProvider()
        Me.panTitolo.SuspendLayout()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panConsole.SuspendLayout()
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'buOk
        '
        Me.buOk.Dock = System.Windows.Forms.DockStyle.Fill
        Me.buOk.Enabled = False
        Me.buOk.Location = New System.Drawing.Point(6, 6)
        Me.buOk.Name = "buOk"
        Me.hlpProv.SetShowHelp(Me.buOk, True)
        Me.buOk.Size = New System.Drawing.Size(130, 37)
        Me.buOk.TabIndex = 1
        Me.buOk.Text = "&OK"
        Me.buOk.UseVisualStyleBackColor = True
        '
        'buHelp
        '
        Me.buHelp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.buHelp.ImeMode = System.Windows.Forms.ImeMode.[NoControl]
        Me.buHelp.Location = New System.Drawing.Point(6, 328)
        Me.buHelp.Name = "buHelp"
        Me.hlpProv.SetShowHelp(Me.buHelp, True)
        Me.buHelp.Size = New System.Drawing.Size(130, 37)
        Me.buHelp.TabIndex = 3
        Me.buHelp.Text = "&Guida"
        Me.buHelp.UseVisualStyleBackColor = True
        '
        'buCancel
        '
        Me.buCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.buCancel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.buCancel.Location = New System.Drawing.Point(6, 49)
        Me.buCancel.Name = "buCancel"
        Me.hlpProv.SetShowHelp(Me.buCancel, True)
        Me.buCancel.Size = New System.Drawing.Size(130, 37)
        Me.buCancel.TabIndex = 2
        Me.buCancel.Text = "&Annulla"
        Me.buCancel.UseVisualStyleBackColor = True
        '
        'panTitolo
        '
        Me.panTitolo.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panTitolo.Controls.Add(Me.labJunk)
        Me.panTitolo.Controls.Add(Me.picIco)
        Me.panTitolo.Dock = System.Windows.Forms.DockStyle.Top
        Me.panTitolo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panTitolo.Location = New System.Drawing.Point(0, 0)
        Me.panTitolo.Name = "panTitolo"
        Me.hlpProv.SetShowHelp(Me.panTitolo, True)
        Me.panTitolo.Size = New System.Drawing.Size(582, 45)
        Me.panTitolo.TabIndex = 6
        '
        'labJunk
        '
        Me.labJunk.BackColor = System.Drawing.Color.Transparent
        Me.labJunk.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labJunk.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.labJunk.Location = New System.Drawing.Point(45, 0)
        Me.labJunk.Name = "labJunk"
        Me.hlpProv.SetShowHelp(Me.labJunk, True)
        Me.labJunk.Size = New System.Drawing.Size(537, 45)
        Me.labJunk.TabIndex = 1
        Me.labJunk.Text = "Testo finestra di proprietà"
        Me.labJunk.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'picIco
        '
        Me.picIco.BackColor = System.Drawing.Color.Transparent
        Me.picIco.BackgroundImage = Global.Jallavik.Macchine.Core.Resources.Resources.CEM4v4s32
        Me.picIco.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picIco.Dock = System.Windows.Forms.DockStyle.Left
        Me.picIco.Location = New System.Drawing.Point(0, 0)
        Me.picIco.Name = "picIco"
        Me.hlpProv.SetShowHelp(Me.picIco, True)
        Me.picIco.Size = New System.Drawing.Size(45, 45)
        Me.picIco.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picIco.TabIndex = 0
        Me.picIco.TabStop = False
        '
        'panConsole
        '
        Me.panConsole.AutoSize = True
        Me.panConsole.ColumnCount = 1
        Me.panConsole.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panConsole.Controls.Add(Me.buOk, 0, 0)
        Me.panConsole.Controls.Add(Me.buCancel, 0, 1)
        Me.panConsole.Controls.Add(Me.buHelp, 0, 3)
        Me.panConsole.Dock = System.Windows.Forms.DockStyle.Right
        Me.panConsole.Location = New System.Drawing.Point(440, 45)
        Me.panConsole.Name = "panConsole"
        Me.panConsole.Padding = New System.Windows.Forms.Padding(3)
        Me.panConsole.RowCount = 4
        Me.panConsole.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panConsole.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.panConsole.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panConsole.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.hlpProv.SetShowHelp(Me.panConsole, True)
        Me.panConsole.Size = New System.Drawing.Size(142, 371)
        Me.panConsole.TabIndex = 2
        '
        'errProv
        '
        Me.errProv.ContainerControl = Me
        '
        'frmPro
        '
        Me.AcceptButton = Me.buOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.buCancel
        Me.ClientSize = New System.Drawing.Size(582, 416)
        Me.Controls.Add(Me.panConsole)
        Me.Controls.Add(Me.panTitolo)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPro"
        Me.hlpProv.SetShowHelp(Me, True)
        Me.Text = "frmPro"
        Me.panTitolo.ResumeLayout(False)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panConsole.ResumeLayout(False)
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#Region " Base components "

    Public WithEvents hlpProv As System.Windows.Forms.HelpProvider

#End Region

#Region " Header components "

    Protected Friend WithEvents picIco As PictureBox
    Protected Friend WithEvents panTitolo As Panel
    Protected Friend WithEvents labJunk As Label

#End Region

#Region " Main components "

    Protected Friend WithEvents buOk As Button
    Protected Friend WithEvents buCancel As Button
    Protected Friend WithEvents buHelp As Button

    Protected Friend WithEvents tipError As ToolTip
    Protected Friend WithEvents errProv As ErrorProvider
    Protected Friend WithEvents panConsole As TableLayoutPanel

#End Region

End Class
End Namespace
