Namespace Jallavik.Framework.UI.Icons
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIconManager
    Inherits Global.System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <Global.System.Diagnostics.DebuggerNonUserCode()> _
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
    Private components As Global.System.ComponentModel.IContainer

    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New Global.System.ComponentModel.Container()
        Me.diaOpen = New Global.System.Windows.Forms.OpenFileDialog()
        Me.diaSave = New Global.System.Windows.Forms.SaveFileDialog()
        Me.lisIcone = New Global.System.Windows.Forms.ListView()
        Me.barIcone = New Global.System.Windows.Forms.ToolStrip()
        Me.buIconeGenera = New Global.System.Windows.Forms.ToolStripButton()
        Me.ToolStripSplitButton1 = New Global.System.Windows.Forms.ToolStripDropDownButton()
        Me.X16ToolStripMenuItem = New Global.System.Windows.Forms.ToolStripMenuItem()
        Me.X24ToolStripMenuItem = New Global.System.Windows.Forms.ToolStripMenuItem()
        Me.X32ToolStripMenuItem = New Global.System.Windows.Forms.ToolStripMenuItem()
        Me.X48ToolStripMenuItem = New Global.System.Windows.Forms.ToolStripMenuItem()
        Me.X64ToolStripMenuItem = New Global.System.Windows.Forms.ToolStripMenuItem()
        Me.SuspendLayout()
        '
        'barIcone
        '
        Me.barIcone.Items.AddRange(New Global.System.Windows.Forms.ToolStripItem() {Me.buIconeGenera, Me.ToolStripSplitButton1})
        Me.barIcone.Location = New Global.System.Drawing.Point(3, 3)
        Me.barIcone.Name = "barIcone"
        Me.barIcone.Size = New Global.System.Drawing.Size(790, 25)
        Me.barIcone.TabIndex = 2
        Me.barIcone.Text = "ToolStrip2"
        '
        'buIconeGenera
        '
        Me.buIconeGenera.Image = Nothing
        Me.buIconeGenera.ImageTransparentColor = Global.System.Drawing.Color.Magenta
        Me.buIconeGenera.Name = "buIconeGenera"
        Me.buIconeGenera.Size = New Global.System.Drawing.Size(183, 22)
        Me.buIconeGenera.Text = "Componi icona da elementi..."
        '
        'ToolStripSplitButton1
        '
        Me.ToolStripSplitButton1.DropDownItems.AddRange(New Global.System.Windows.Forms.ToolStripItem() {Me.X16ToolStripMenuItem, Me.X24ToolStripMenuItem, Me.X32ToolStripMenuItem, Me.X48ToolStripMenuItem, Me.X64ToolStripMenuItem})
        Me.ToolStripSplitButton1.Image = Nothing
        Me.ToolStripSplitButton1.ImageTransparentColor = Global.System.Drawing.Color.Magenta
        Me.ToolStripSplitButton1.Name = "ToolStripSplitButton1"
        Me.ToolStripSplitButton1.Size = New Global.System.Drawing.Size(144, 22)
        Me.ToolStripSplitButton1.Text = "Genera libreria icone"
        '
        'X16ToolStripMenuItem
        '
        Me.X16ToolStripMenuItem.Name = "X16ToolStripMenuItem"
        Me.X16ToolStripMenuItem.Size = New Global.System.Drawing.Size(103, 22)
        Me.X16ToolStripMenuItem.Text = "16x16"
        '
        'X24ToolStripMenuItem
        '
        Me.X24ToolStripMenuItem.Name = "X24ToolStripMenuItem"
        Me.X24ToolStripMenuItem.Size = New Global.System.Drawing.Size(103, 22)
        Me.X24ToolStripMenuItem.Text = "24x24"
        '
        'X32ToolStripMenuItem
        '
        Me.X32ToolStripMenuItem.Name = "X32ToolStripMenuItem"
        Me.X32ToolStripMenuItem.Size = New Global.System.Drawing.Size(103, 22)
        Me.X32ToolStripMenuItem.Text = "32x32"
        '
        'X48ToolStripMenuItem
        '
        Me.X48ToolStripMenuItem.Name = "X48ToolStripMenuItem"
        Me.X48ToolStripMenuItem.Size = New Global.System.Drawing.Size(103, 22)
        Me.X48ToolStripMenuItem.Text = "48x48"
        '
        'X64ToolStripMenuItem
        '
        Me.X64ToolStripMenuItem.Name = "X64ToolStripMenuItem"
        Me.X64ToolStripMenuItem.Size = New Global.System.Drawing.Size(103, 22)
        Me.X64ToolStripMenuItem.Text = "64x64"
        '
        'diaOpen
        '
        Me.diaOpen.FileName = "OpenFileDialog1"
        '
        'lisIcone
        '
        Me.lisIcone.Dock = Global.System.Windows.Forms.DockStyle.Fill
        Me.lisIcone.Location = New Global.System.Drawing.Point(3, 28)
        Me.lisIcone.Name = "lisIcone"
        Me.lisIcone.Size = New Global.System.Drawing.Size(790, 539)
        Me.lisIcone.TabIndex = 3
        Me.lisIcone.UseCompatibleStateImageBehavior = False
        '
        'frmIconManager
        '
        Me.Controls.Add(Me.lisIcone)
        Me.Controls.Add(Me.barIcone)
        Me.AutoScaleDimensions = New Global.System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = Global.System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New Global.System.Drawing.Size(1002, 712)
        Me.Name = "frmIconManager"
        Me.Text = "frmIconManager"
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents diaOpen As Global.System.Windows.Forms.OpenFileDialog
    Friend WithEvents diaSave As Global.System.Windows.Forms.SaveFileDialog
    Friend WithEvents lisIcone As Global.System.Windows.Forms.ListView
    Friend WithEvents barIcone As Global.System.Windows.Forms.ToolStrip
    Friend WithEvents buIconeGenera As Global.System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSplitButton1 As Global.System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents X16ToolStripMenuItem As Global.System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents X24ToolStripMenuItem As Global.System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents X32ToolStripMenuItem As Global.System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents X48ToolStripMenuItem As Global.System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents X64ToolStripMenuItem As Global.System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
