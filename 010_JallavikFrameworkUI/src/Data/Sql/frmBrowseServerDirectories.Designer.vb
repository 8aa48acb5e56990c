Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports System.Windows.Forms

Namespace Data.Sql
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBrowseServerDirectories
    Inherits System.Windows.Forms.Form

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
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBrowseServerDirectories))
		Me.panTitolo = New System.Windows.Forms.Panel()
		Me.picIco = New System.Windows.Forms.PictureBox()
		Me.labJunk = New System.Windows.Forms.Label()
		Me.panMain = New System.Windows.Forms.TableLayoutPanel()
		Me.labSelect = New System.Windows.Forms.Label()
		Me.tvDir = New System.Windows.Forms.TreeView()
		Me.il16 = New System.Windows.Forms.ImageList(Me.components)
		Me.labPath = New System.Windows.Forms.Label()
		Me.txtPath = New System.Windows.Forms.TextBox()
		Me.labName = New System.Windows.Forms.Label()
		Me.txtName = New System.Windows.Forms.TextBox()
		Me.buOk = New System.Windows.Forms.Button()
		Me.buCancel = New System.Windows.Forms.Button()
		Me.panTitolo.SuspendLayout()
		CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.panMain.SuspendLayout()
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
		'picIco
		'
		Me.picIco.BackColor = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.picIco, "picIco")
		Me.picIco.Name = "picIco"
		Me.picIco.TabStop = False
		'
		'labJunk
		'
		Me.labJunk.BackColor = System.Drawing.Color.Transparent
		resources.ApplyResources(Me.labJunk, "labJunk")
		Me.labJunk.Name = "labJunk"
		'
		'panMain
		'
		resources.ApplyResources(Me.panMain, "panMain")
		Me.panMain.Controls.Add(Me.labSelect, 0, 0)
		Me.panMain.Controls.Add(Me.tvDir, 0, 1)
		Me.panMain.Controls.Add(Me.labPath, 0, 2)
		Me.panMain.Controls.Add(Me.txtPath, 1, 2)
		Me.panMain.Controls.Add(Me.labName, 0, 3)
		Me.panMain.Controls.Add(Me.txtName, 1, 3)
		Me.panMain.Controls.Add(Me.buOk, 2, 4)
		Me.panMain.Controls.Add(Me.buCancel, 3, 4)
		Me.panMain.Name = "panMain"
		'
		'labSelect
		'
		resources.ApplyResources(Me.labSelect, "labSelect")
		Me.panMain.SetColumnSpan(Me.labSelect, 4)
		Me.labSelect.Name = "labSelect"
		'
		'tvDir
		'
		Me.panMain.SetColumnSpan(Me.tvDir, 4)
		resources.ApplyResources(Me.tvDir, "tvDir")
		Me.tvDir.FullRowSelect = True
		Me.tvDir.HideSelection = False
		Me.tvDir.ImageList = Me.il16
		Me.tvDir.Name = "tvDir"
		'
		'il16
		'
		Me.il16.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
		resources.ApplyResources(Me.il16, "il16")
		Me.il16.TransparentColor = System.Drawing.Color.Transparent
		'
		'labPath
		'
		resources.ApplyResources(Me.labPath, "labPath")
		Me.labPath.Name = "labPath"
		'
		'txtPath
		'
		Me.panMain.SetColumnSpan(Me.txtPath, 3)
		resources.ApplyResources(Me.txtPath, "txtPath")
		Me.txtPath.Name = "txtPath"
		Me.txtPath.ReadOnly = True
		'
		'labName
		'
		resources.ApplyResources(Me.labName, "labName")
		Me.labName.Name = "labName"
		'
		'txtName
		'
		Me.panMain.SetColumnSpan(Me.txtName, 3)
		resources.ApplyResources(Me.txtName, "txtName")
		Me.txtName.Name = "txtName"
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
		'frmBrowseServerDirectories
		'
		Me.AcceptButton = Me.buOk
		resources.ApplyResources(Me, "$this")
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.CancelButton = Me.buCancel
		Me.Controls.Add(Me.panMain)
		Me.Controls.Add(Me.panTitolo)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmBrowseServerDirectories"
		Me.panTitolo.ResumeLayout(False)
		CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
		Me.panMain.ResumeLayout(False)
		Me.panMain.PerformLayout()
		Me.ResumeLayout(False)

	End Sub

	Friend WithEvents panTitolo As System.Windows.Forms.Panel
	Friend WithEvents picIco As System.Windows.Forms.PictureBox
	Friend WithEvents labJunk As System.Windows.Forms.Label
	Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
	Friend WithEvents labSelect As System.Windows.Forms.Label
	Friend WithEvents tvDir As System.Windows.Forms.TreeView
	Friend WithEvents labPath As System.Windows.Forms.Label
	Friend WithEvents labName As System.Windows.Forms.Label
	Friend WithEvents txtPath As System.Windows.Forms.TextBox
	Friend WithEvents txtName As System.Windows.Forms.TextBox
	Friend WithEvents buOk As System.Windows.Forms.Button
	Friend WithEvents buCancel As System.Windows.Forms.Button
	Friend WithEvents il16 As System.Windows.Forms.ImageList

End Class
End Namespace
