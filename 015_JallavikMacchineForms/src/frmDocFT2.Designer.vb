<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocFT2
    Inherits Global.Jallavik.Macchine.Core.WinManager.Forms.frmDoc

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDocFT2))
        Me.panMain = New System.Windows.Forms.SplitContainer()
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'hlpProv
        '
        Me.hlpProv.HelpNamespace = System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "Resources\Help\Help.chm")
        '
        'panMain
        '
        Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMain.Location = New System.Drawing.Point(0, 49)
        Me.panMain.Name = "panMain"
        Me.panMain.Size = New System.Drawing.Size(624, 590)
        Me.panMain.SplitterDistance = 246
        Me.panMain.TabIndex = 4
        '
        'frmDocFT2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(624, 661)
        Me.Controls.Add(Me.panMain)
        Me.DockAreas = CType(((((( _
            Global.Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.Float _
            Or Global.Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockLeft) _
            Or Global.Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockRight) _
            Or Global.Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockTop) _
            Or Global.Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.DockBottom) _
            Or Global.Jallavik.Framework.UI.DockingSuite.Docking.DockAreas.Document), Global.Jallavik.Framework.UI.DockingSuite.Docking.DockAreas)
        Me.EnableControls = False
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDocFT2"
        Me.hlpProv.SetShowHelp(Me, True)
        Me.ShowHint = Global.Jallavik.Framework.UI.DockingSuite.Docking.DockState.Unknown
        Me.Text = "frmDocFT2"
        Me.Controls.SetChildIndex(Me.panMain, 0)
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents panMain As System.Windows.Forms.SplitContainer

End Class
