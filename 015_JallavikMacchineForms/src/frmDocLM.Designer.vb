<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocLM
    Inherits Jallavik.Macchine.Core.WinManager.Forms.frmDoc

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.labLimitiUso = New System.Windows.Forms.Label()
        Me.picLimitiUso = New System.Windows.Forms.PictureBox()
        Me.labLimitiSpazio = New System.Windows.Forms.Label()
        Me.picLimitiSpazio = New System.Windows.Forms.PictureBox()
        Me.labLimitiTempo = New System.Windows.Forms.Label()
        Me.picLimitiTempo = New System.Windows.Forms.PictureBox()
        Me.labAltriLimiti = New System.Windows.Forms.Label()
        Me.picAltriLimiti = New System.Windows.Forms.PictureBox()
        Me.panTitolo = New System.Windows.Forms.Panel()
        Me.labJunk = New System.Windows.Forms.Label()
        Me.picIco = New System.Windows.Forms.PictureBox()
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.SuspendLayout()
        CType(Me.picLimitiUso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLimitiSpazio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLimitiTempo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAltriLimiti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panTitolo.SuspendLayout()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'hlpProv
        '
        Me.hlpProv.HelpNamespace = System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, _
    "Resources\Help\Help.chm")
        '
        'panMain
        '
        Me.panMain.ColumnCount = 3
        Me.panMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.panMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.panMain.Controls.Add(Me.labLimitiUso, 1, 0)
        Me.panMain.Controls.Add(Me.picLimitiUso, 0, 0)
        Me.panMain.Controls.Add(Me.labLimitiSpazio, 1, 1)
        Me.panMain.Controls.Add(Me.picLimitiSpazio, 0, 1)
        Me.panMain.Controls.Add(Me.labLimitiTempo, 1, 2)
        Me.panMain.Controls.Add(Me.picLimitiTempo, 0, 2)
        Me.panMain.Controls.Add(Me.labAltriLimiti, 1, 3)
        Me.panMain.Controls.Add(Me.picAltriLimiti, 0, 3)
        Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMain.Location = New System.Drawing.Point(0, 94)
        Me.panMain.Name = "panMain"
        Me.panMain.RowCount = 4
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.panMain.Size = New System.Drawing.Size(732, 479)
        Me.panMain.TabIndex = 3
        '
        'labLimitiUso
        '
        Me.labLimitiUso.AutoSize = True
        Me.labLimitiUso.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labLimitiUso.Location = New System.Drawing.Point(25, 0)
        Me.labLimitiUso.Name = "labLimitiUso"
        Me.labLimitiUso.Size = New System.Drawing.Size(107, 119)
        Me.labLimitiUso.TabIndex = 0
        Me.labLimitiUso.Text = "5.3.2 Limiti d'uso:"
        '
        'picLimitiUso
        '
        Me.picLimitiUso.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picLimitiUso.Image = My.Resources.Resources.tbrHelps16
        Me.picLimitiUso.Location = New System.Drawing.Point(3, 3)
        Me.picLimitiUso.Name = "picLimitiUso"
        Me.picLimitiUso.Size = New System.Drawing.Size(16, 16)
        Me.picLimitiUso.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picLimitiUso.TabIndex = 4
        Me.picLimitiUso.TabStop = False
        '
        'labLimitiSpazio
        '
        Me.labLimitiSpazio.AutoSize = True
        Me.labLimitiSpazio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labLimitiSpazio.Location = New System.Drawing.Point(25, 119)
        Me.labLimitiSpazio.Name = "labLimitiSpazio"
        Me.labLimitiSpazio.Size = New System.Drawing.Size(107, 119)
        Me.labLimitiSpazio.TabIndex = 1
        Me.labLimitiSpazio.Text = "5.3.3 Limiti di spazio:"
        '
        'picLimitiSpazio
        '
        Me.picLimitiSpazio.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picLimitiSpazio.Image = My.Resources.Resources.tbrHelps16
        Me.picLimitiSpazio.Location = New System.Drawing.Point(3, 122)
        Me.picLimitiSpazio.Name = "picLimitiSpazio"
        Me.picLimitiSpazio.Size = New System.Drawing.Size(16, 16)
        Me.picLimitiSpazio.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picLimitiSpazio.TabIndex = 5
        Me.picLimitiSpazio.TabStop = False
        '
        'labLimitiTempo
        '
        Me.labLimitiTempo.AutoSize = True
        Me.labLimitiTempo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labLimitiTempo.Location = New System.Drawing.Point(25, 238)
        Me.labLimitiTempo.Name = "labLimitiTempo"
        Me.labLimitiTempo.Size = New System.Drawing.Size(107, 119)
        Me.labLimitiTempo.TabIndex = 2
        Me.labLimitiTempo.Text = "5.3.4 Limiti di tempo:"
        '
        'picLimitiTempo
        '
        Me.picLimitiTempo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picLimitiTempo.Image = My.Resources.Resources.tbrHelps16
        Me.picLimitiTempo.Location = New System.Drawing.Point(3, 241)
        Me.picLimitiTempo.Name = "picLimitiTempo"
        Me.picLimitiTempo.Size = New System.Drawing.Size(16, 16)
        Me.picLimitiTempo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picLimitiTempo.TabIndex = 6
        Me.picLimitiTempo.TabStop = False
        '
        'labAltriLimiti
        '
        Me.labAltriLimiti.AutoSize = True
        Me.labAltriLimiti.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labAltriLimiti.Location = New System.Drawing.Point(25, 357)
        Me.labAltriLimiti.Name = "labAltriLimiti"
        Me.labAltriLimiti.Size = New System.Drawing.Size(107, 122)
        Me.labAltriLimiti.TabIndex = 3
        Me.labAltriLimiti.Text = "5.3.5 Altri limiti:"
        '
        'picAltriLimiti
        '
        Me.picAltriLimiti.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picAltriLimiti.Image = My.Resources.Resources.tbrHelps16
        Me.picAltriLimiti.Location = New System.Drawing.Point(3, 360)
        Me.picAltriLimiti.Name = "picAltriLimiti"
        Me.picAltriLimiti.Size = New System.Drawing.Size(16, 16)
        Me.picAltriLimiti.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picAltriLimiti.TabIndex = 7
        Me.picAltriLimiti.TabStop = False
        '
        'panTitolo
        '
        Me.panTitolo.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panTitolo.Controls.Add(Me.labJunk)
        Me.panTitolo.Controls.Add(Me.picIco)
        Me.panTitolo.Dock = System.Windows.Forms.DockStyle.Top
        Me.panTitolo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panTitolo.Location = New System.Drawing.Point(0, 49)
        Me.panTitolo.Name = "panTitolo"
        Me.panTitolo.Size = New System.Drawing.Size(732, 45)
        Me.panTitolo.TabIndex = 8
        '
        'labJunk
        '
        Me.labJunk.BackColor = System.Drawing.Color.Transparent
        Me.labJunk.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labJunk.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.labJunk.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.labJunk.Location = New System.Drawing.Point(45, 0)
        Me.labJunk.Name = "labJunk"
        Me.labJunk.Size = New System.Drawing.Size(687, 45)
        Me.labJunk.TabIndex = 1
        Me.labJunk.Text = "Titolo finestra"
        Me.labJunk.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.labJunk.UseMnemonic = False
        '
        'picIco
        '
        Me.picIco.BackColor = System.Drawing.Color.Transparent
        Me.picIco.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picIco.Dock = System.Windows.Forms.DockStyle.Left
        Me.picIco.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.picIco.Location = New System.Drawing.Point(0, 0)
        Me.picIco.Name = "picIco"
        Me.picIco.Size = New System.Drawing.Size(45, 45)
        Me.picIco.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picIco.TabIndex = 0
        Me.picIco.TabStop = False
        '
        'frmDocLM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(732, 595)
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.panTitolo)
        Me.EnableControls = False
        Me.Name = "frmDocLM"
        Me.hlpProv.SetShowHelp(Me, True)
        Me.Text = "frmDocLM"
        Me.Controls.SetChildIndex(Me.panTitolo, 0)
        Me.Controls.SetChildIndex(Me.panMain, 0)
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.panMain.PerformLayout()
        CType(Me.picLimitiUso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLimitiSpazio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLimitiTempo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAltriLimiti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panTitolo.ResumeLayout(False)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labLimitiUso As System.Windows.Forms.Label
    Friend WithEvents labLimitiSpazio As System.Windows.Forms.Label
    Friend WithEvents labLimitiTempo As System.Windows.Forms.Label
    Friend WithEvents labAltriLimiti As System.Windows.Forms.Label
    Friend WithEvents picLimitiUso As System.Windows.Forms.PictureBox
    Friend WithEvents picLimitiSpazio As System.Windows.Forms.PictureBox
    Friend WithEvents picLimitiTempo As System.Windows.Forms.PictureBox
    Friend WithEvents picAltriLimiti As System.Windows.Forms.PictureBox
    Protected WithEvents panTitolo As System.Windows.Forms.Panel
    Protected WithEvents labJunk As System.Windows.Forms.Label
    Protected WithEvents picIco As System.Windows.Forms.PictureBox
End Class
