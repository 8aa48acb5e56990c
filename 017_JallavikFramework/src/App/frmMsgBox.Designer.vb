Namespace Jallavik.Framework.App
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMsgBox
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMsgBox))
        Me.panMessaggio = New System.Windows.Forms.TableLayoutPanel()
        Me.labTitle = New System.Windows.Forms.Label()
        Me.labLink01 = New System.Windows.Forms.LinkLabel()
        Me.labLink02 = New System.Windows.Forms.LinkLabel()
        Me.labPrompt = New System.Windows.Forms.LinkLabel()
        Me.buButton0 = New System.Windows.Forms.Button()
        Me.buButton1 = New System.Windows.Forms.Button()
        Me.buButton2 = New System.Windows.Forms.Button()
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.picIcon = New System.Windows.Forms.PictureBox()
        Me.tabPulsanti = New System.Windows.Forms.TableLayoutPanel()
        Me.panMessaggio.SuspendLayout()
        Me.panMain.SuspendLayout()
        CType(Me.picIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPulsanti.SuspendLayout()
        Me.SuspendLayout()
        '
        'panMessaggio
        '
        resources.ApplyResources(Me.panMessaggio, "panMessaggio")
        Me.panMessaggio.Controls.Add(Me.labTitle, 0, 0)
        Me.panMessaggio.Controls.Add(Me.labLink01, 0, 2)
        Me.panMessaggio.Controls.Add(Me.labLink02, 0, 3)
        Me.panMessaggio.Controls.Add(Me.labPrompt, 0, 1)
        Me.panMessaggio.Name = "panMessaggio"
        '
        'labTitle
        '
        resources.ApplyResources(Me.labTitle, "labTitle")
        Me.labTitle.Name = "labTitle"
        '
        'labLink01
        '
        resources.ApplyResources(Me.labLink01, "labLink01")
        Me.labLink01.Name = "labLink01"
        Me.labLink01.TabStop = True
        Me.labLink01.UseCompatibleTextRendering = True
        '
        'labLink02
        '
        resources.ApplyResources(Me.labLink02, "labLink02")
        Me.labLink02.Name = "labLink02"
        Me.labLink02.TabStop = True
        Me.labLink02.UseCompatibleTextRendering = True
        '
        'labPrompt
        '
        resources.ApplyResources(Me.labPrompt, "labPrompt")
        Me.labPrompt.Name = "labPrompt"
        '
        'buButton0
        '
        Me.buButton0.AutoEllipsis = True
        resources.ApplyResources(Me.buButton0, "buButton0")
        Me.buButton0.Name = "buButton0"
        Me.buButton0.UseVisualStyleBackColor = True
        '
        'buButton1
        '
        Me.buButton1.AutoEllipsis = True
        resources.ApplyResources(Me.buButton1, "buButton1")
        Me.buButton1.Name = "buButton1"
        Me.buButton1.UseVisualStyleBackColor = True
        '
        'buButton2
        '
        Me.buButton2.AutoEllipsis = True
        resources.ApplyResources(Me.buButton2, "buButton2")
        Me.buButton2.Name = "buButton2"
        Me.buButton2.UseVisualStyleBackColor = True
        '
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.Controls.Add(Me.panMessaggio, 1, 0)
        Me.panMain.Controls.Add(Me.tabPulsanti, 0, 1)
        Me.panMain.Controls.Add(Me.picIcon, 0, 0)
        Me.panMain.Name = "panMain"
        '
        'picIcon
        '
        resources.ApplyResources(Me.picIcon, "picIcon")
        Me.picIcon.Name = "picIcon"
        Me.picIcon.TabStop = False
        '
        'tabPulsanti
        '
        Me.tabPulsanti.BackColor = System.Drawing.SystemColors.ButtonFace
        resources.ApplyResources(Me.tabPulsanti, "tabPulsanti")
        Me.panMain.SetColumnSpan(Me.tabPulsanti, 2)
        Me.tabPulsanti.Controls.Add(Me.buButton2, 3, 1)
        Me.tabPulsanti.Controls.Add(Me.buButton0, 1, 1)
        Me.tabPulsanti.Controls.Add(Me.buButton1, 2, 1)
        Me.tabPulsanti.Name = "tabPulsanti"
        '
        'frmMsgBox
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.panMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMsgBox"
        Me.panMessaggio.ResumeLayout(False)
        Me.panMessaggio.PerformLayout()
        Me.panMain.ResumeLayout(False)
        Me.panMain.PerformLayout()
        CType(Me.picIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPulsanti.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picIcon As System.Windows.Forms.PictureBox
    Friend WithEvents panMessaggio As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labTitle As System.Windows.Forms.Label
    Friend WithEvents labLink01 As System.Windows.Forms.LinkLabel
    Friend WithEvents labLink02 As System.Windows.Forms.LinkLabel
    Friend WithEvents buButton0 As System.Windows.Forms.Button
    Friend WithEvents buButton1 As System.Windows.Forms.Button
    Friend WithEvents buButton2 As System.Windows.Forms.Button
    Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labPrompt As System.Windows.Forms.LinkLabel
    Friend WithEvents tabPulsanti As System.Windows.Forms.TableLayoutPanel

End Class
End Namespace
