Imports Jallavik.Framework.UI.DockingSuite

Namespace WinManager.Forms
    Partial Class frmDoc
        Inherits Framework.UI.DockingSuite.Docking.DockContent

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Try
                If disposing AndAlso components IsNot Nothing Then
                    components.Dispose()
                End If
                MyBase.Dispose(disposing)
            Catch ex As Exception

            End Try
        End Sub

        Private components As System.ComponentModel.IContainer

#Disable Warning BC42355 ' La funzione Sub InitializeComponent dichiarata in Friend non lo deve sostituire nel processo di completamento di una Partial Class.

        ''' <summary>
        ''' Metodo richiesto per il supporto della finestra di progettazione. Non modificare
        ''' il contenuto del metodo con l'editor di codice.
        ''' </summary>
        Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container()
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDoc))
            Me.barStatus = New System.Windows.Forms.StatusStrip()
            Me.barMain = New System.Windows.Forms.ToolStrip()
            Me.barMenu = New System.Windows.Forms.MenuStrip()
            Me.tipError = New System.Windows.Forms.ToolTip(Me.components)
            Me.errProv = New System.Windows.Forms.ErrorProvider(Me.components)
            Me.hlpProv = New System.Windows.Forms.HelpProvider()
            CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'barStatus
            '
            Me.barStatus.ImageScalingSize = New System.Drawing.Size(16, 16)
            Me.barStatus.Location = New System.Drawing.Point(0, 244)
            Me.barStatus.Name = "barStatus"
            Me.barStatus.RenderMode = System.Windows.Forms.ToolStripRenderMode.ManagerRenderMode
            Me.hlpProv.SetShowHelp(Me.barStatus, True)
            Me.barStatus.Size = New System.Drawing.Size(363, 22)
            Me.barStatus.TabIndex = 2
            Me.barStatus.Visible = False
            '
            'barMain
            '
            Me.barMain.ImageScalingSize = New System.Drawing.Size(24, 24)
            Me.barMain.Location = New System.Drawing.Point(0, 0)
            Me.barMain.Name = "barMain"
            Me.hlpProv.SetShowHelp(Me.barMain, True)
            Me.barMain.Size = New System.Drawing.Size(363, 25)
            Me.barMain.TabIndex = 0
            Me.barMain.Text = "barMain"
            Me.barMain.Visible = False
            '
            'barMenu
            '
            Me.barMenu.ImageScalingSize = New System.Drawing.Size(16, 16)
            Me.barMenu.Location = New System.Drawing.Point(0, 0)
            Me.barMenu.Name = "barMenu"
            Me.hlpProv.SetShowHelp(Me.barMenu, False)
            Me.barMenu.Size = New System.Drawing.Size(363, 24)
            Me.barMenu.TabIndex = 0
            Me.barMenu.Visible = False
            Me.barMenu.AllowMerge = True
            Me.barMenu.RenderMode = ToolStripRenderMode.ManagerRenderMode
            '
            'errProv
            '
            Me.errProv.ContainerControl = Me
            '
            'frmDoc
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.ClientSize = New System.Drawing.Size(363, 266)
            Me.Controls.Add(Me.barMenu)
            Me.Controls.Add(Me.barMain)
            Me.Controls.Add(Me.barStatus)
            Me.DockAreas = CType((((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockLeft) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
            Me.Font = New System.Drawing.Font("Tahoma", 8.25!)
            Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
            Me.MainMenuStrip = Me.barMenu
            Me.Name = "frmDoc"
            Me.hlpProv.SetShowHelp(Me, True)
            Me.ShowHint = WeifenLuo.WinFormsUI.Docking.DockState.Unknown
            Me.TabText = "frmDoc"
            Me.Text = "frmDoc"
            CType(Me.errProv, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub

#Enable Warning BC42355 ' La funzione Sub InitializeComponent dichiarata in Friend non lo deve sostituire nel processo di completamento di una Partial Class.

        Protected Friend WithEvents barStatus As System.Windows.Forms.StatusStrip
        Protected Friend WithEvents barMain As System.Windows.Forms.ToolStrip
        Protected Friend WithEvents barMenu As System.Windows.Forms.MenuStrip

        Public WithEvents tipError As ToolTip
        Public WithEvents errProv As ErrorProvider
        Public WithEvents hlpProv As HelpProvider

    End Class

End Namespace
