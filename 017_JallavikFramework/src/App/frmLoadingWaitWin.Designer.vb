Namespace Jallavik.Framework.App

  <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
  Partial Class frmLoadingWaitWin
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
      MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
      Me.components = New System.ComponentModel.Container()
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLoadingWaitWin))
      Me.panMain = New System.Windows.Forms.Panel()
      Me.panInternal = New System.Windows.Forms.TableLayoutPanel()
      Me.picIco = New System.Windows.Forms.PictureBox()
      Me.picBarberBar = New System.Windows.Forms.PictureBox()
      Me.labInfo = New System.Windows.Forms.Label()
      Me.panTitolo = New System.Windows.Forms.Panel()
      Me.labJunk = New System.Windows.Forms.Label()
      Me.timCloseProcessor = New System.Windows.Forms.Timer(Me.components)
      Me.panMain.SuspendLayout()
      Me.panInternal.SuspendLayout()
      CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.picBarberBar, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.panTitolo.SuspendLayout()
      Me.SuspendLayout()
      '
      'panMain
      '
      Me.panMain.BackColor = System.Drawing.Color.White
      Me.panMain.Controls.Add(Me.panInternal)
      Me.panMain.Controls.Add(Me.panTitolo)
      resources.ApplyResources(Me.panMain, "panMain")
      Me.panMain.Name = "panMain"
      '
      'panInternal
      '
      resources.ApplyResources(Me.panInternal, "panInternal")
      Me.panInternal.Controls.Add(Me.picIco, 0, 0)
      Me.panInternal.Controls.Add(Me.picBarberBar, 0, 2)
      Me.panInternal.Controls.Add(Me.labInfo, 0, 1)
      Me.panInternal.Name = "panInternal"
      '
      'picIco
      '
      Me.picIco.BackColor = System.Drawing.Color.Transparent
      resources.ApplyResources(Me.picIco, "picIco")
      Me.picIco.Image = My.Resources.Resources.waits64
      Me.picIco.Name = "picIco"
      Me.picIco.TabStop = False
      '
      'picBarberBar
      '
      resources.ApplyResources(Me.picBarberBar, "picBarberBar")
      Me.picBarberBar.Name = "picBarberBar"
      Me.picBarberBar.TabStop = False
      '
      'labInfo
      '
      resources.ApplyResources(Me.labInfo, "labInfo")
      Me.labInfo.Name = "labInfo"
      '
      'panTitolo
      '
      Me.panTitolo.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
      Me.panTitolo.Controls.Add(Me.labJunk)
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
      'timCloseProcessor
      '
      Me.timCloseProcessor.Enabled = True
      Me.timCloseProcessor.Interval = 1000
      '
      'frmLoadingWaitWin
      '
      resources.ApplyResources(Me, "$this")
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.BackColor = System.Drawing.Color.Gray
      Me.Controls.Add(Me.panMain)
      Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
      Me.MaximizeBox = False
      Me.MinimizeBox = False
      Me.Name = "frmLoadingWaitWin"
      Me.ShowIcon = False
      Me.ShowInTaskbar = False
      Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
      Me.TopMost = True
      Me.panMain.ResumeLayout(False)
      Me.panInternal.ResumeLayout(False)
      Me.panInternal.PerformLayout()
      CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.picBarberBar, System.ComponentModel.ISupportInitialize).EndInit()
      Me.panTitolo.ResumeLayout(False)
      Me.ResumeLayout(False)

    End Sub

    Friend WithEvents panMain As System.Windows.Forms.Panel
    Friend WithEvents panTitolo As System.Windows.Forms.Panel
    Friend WithEvents picIco As System.Windows.Forms.PictureBox
    Protected Friend WithEvents labJunk As System.Windows.Forms.Label
    Protected Friend WithEvents labInfo As System.Windows.Forms.Label
    Friend WithEvents picBarberBar As System.Windows.Forms.PictureBox
    Friend WithEvents panInternal As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents timCloseProcessor As System.Windows.Forms.Timer

  End Class

End Namespace
