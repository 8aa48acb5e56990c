Namespace Reports
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditorPictures
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditorPictures))
        Me.barMenu = New System.Windows.Forms.MenuStrip()
        Me.barMain = New System.Windows.Forms.ToolStrip()
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.T1 = New System.Windows.Forms.TabControl()
        Me.P1 = New System.Windows.Forms.TabPage()
        Me.panPreviewSmall = New System.Windows.Forms.Panel()
        Me.picPreviewSmall = New System.Windows.Forms.PictureBox()
        Me.P2 = New System.Windows.Forms.TabPage()
        Me.panPreviewLarge = New System.Windows.Forms.Panel()
        Me.picPreviewLarge = New System.Windows.Forms.PictureBox()
        Me.P3 = New System.Windows.Forms.TabPage()
        Me.grdDetails = New Jallavik.Framework.UI.List.ucDataListView()
        Me.panMain.SuspendLayout()
        Me.T1.SuspendLayout()
        Me.P1.SuspendLayout()
        Me.panPreviewSmall.SuspendLayout()
        CType(Me.picPreviewSmall, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.P2.SuspendLayout()
        Me.panPreviewLarge.SuspendLayout()
        CType(Me.picPreviewLarge, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.P3.SuspendLayout()
        CType(Me.grdDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'barMenu
        '
        Me.barMenu.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.barMenu.Location = New System.Drawing.Point(0, 0)
        Me.barMenu.Name = "barMenu"
        Me.barMenu.Size = New System.Drawing.Size(948, 24)
        Me.barMenu.TabIndex = 0
        Me.barMenu.Text = "MenuStrip1"
        '
        'barMain
        '
        Me.barMain.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.barMain.Location = New System.Drawing.Point(0, 24)
        Me.barMain.Name = "barMain"
        Me.barMain.Size = New System.Drawing.Size(948, 25)
        Me.barMain.TabIndex = 1
        Me.barMain.Text = "ToolStrip1"
        '
        'panMain
        '
        Me.panMain.ColumnCount = 1
        Me.panMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panMain.Controls.Add(Me.T1, 0, 0)
        Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMain.Location = New System.Drawing.Point(0, 49)
        Me.panMain.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.panMain.Name = "panMain"
        Me.panMain.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.panMain.RowCount = 1
        Me.panMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.panMain.Size = New System.Drawing.Size(948, 671)
        Me.panMain.TabIndex = 2
        '
        'T1
        '
        Me.T1.Controls.Add(Me.P1)
        Me.T1.Controls.Add(Me.P2)
        Me.T1.Controls.Add(Me.P3)
        Me.T1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.T1.Location = New System.Drawing.Point(7, 8)
        Me.T1.Name = "T1"
        Me.T1.SelectedIndex = 0
        Me.T1.Size = New System.Drawing.Size(934, 655)
        Me.T1.TabIndex = 0
        '
        'P1
        '
        Me.P1.Controls.Add(Me.panPreviewSmall)
        Me.P1.Location = New System.Drawing.Point(4, 29)
        Me.P1.Name = "P1"
        Me.P1.Padding = New System.Windows.Forms.Padding(3)
        Me.P1.Size = New System.Drawing.Size(926, 622)
        Me.P1.TabIndex = 0
        Me.P1.Text = "Formato anteprima"
        Me.P1.UseVisualStyleBackColor = True
        '
        'panPreviewSmall
        '
        Me.panPreviewSmall.AutoScroll = True
        Me.panPreviewSmall.BackColor = System.Drawing.Color.Transparent
        Me.panPreviewSmall.BackgroundImage = My.Resources.Resources.bgtile
        Me.panPreviewSmall.Controls.Add(Me.picPreviewSmall)
        Me.panPreviewSmall.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panPreviewSmall.Location = New System.Drawing.Point(3, 3)
        Me.panPreviewSmall.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.panPreviewSmall.Name = "panPreviewSmall"
        Me.panPreviewSmall.Size = New System.Drawing.Size(920, 616)
        Me.panPreviewSmall.TabIndex = 11
        '
        'picPreviewSmall
        '
        Me.picPreviewSmall.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.picPreviewSmall.Location = New System.Drawing.Point(0, 0)
        Me.picPreviewSmall.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.picPreviewSmall.Name = "picPreviewSmall"
        Me.picPreviewSmall.Size = New System.Drawing.Size(100, 50)
        Me.picPreviewSmall.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picPreviewSmall.TabIndex = 0
        Me.picPreviewSmall.TabStop = False
        '
        'P2
        '
        Me.P2.Controls.Add(Me.panPreviewLarge)
        Me.P2.Location = New System.Drawing.Point(4, 29)
        Me.P2.Name = "P2"
        Me.P2.Padding = New System.Windows.Forms.Padding(3)
        Me.P2.Size = New System.Drawing.Size(926, 622)
        Me.P2.TabIndex = 1
        Me.P2.Text = "Formato A4"
        Me.P2.UseVisualStyleBackColor = True
        '
        'panPreviewLarge
        '
        Me.panPreviewLarge.AutoScroll = True
        Me.panPreviewLarge.BackColor = System.Drawing.Color.Transparent
        Me.panPreviewLarge.BackgroundImage = My.Resources.Resources.bgtile
        Me.panPreviewLarge.Controls.Add(Me.picPreviewLarge)
        Me.panPreviewLarge.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panPreviewLarge.Location = New System.Drawing.Point(3, 3)
        Me.panPreviewLarge.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.panPreviewLarge.Name = "panPreviewLarge"
        Me.panPreviewLarge.Size = New System.Drawing.Size(920, 616)
        Me.panPreviewLarge.TabIndex = 11
        '
        'picPreviewLarge
        '
        Me.picPreviewLarge.BackColor = System.Drawing.Color.Transparent
        Me.picPreviewLarge.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.picPreviewLarge.Location = New System.Drawing.Point(0, 0)
        Me.picPreviewLarge.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.picPreviewLarge.Name = "picPreviewLarge"
        Me.picPreviewLarge.Size = New System.Drawing.Size(100, 50)
        Me.picPreviewLarge.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picPreviewLarge.TabIndex = 0
        Me.picPreviewLarge.TabStop = False
        '
        'P3
        '
        Me.P3.Controls.Add(Me.grdDetails)
        Me.P3.Location = New System.Drawing.Point(4, 29)
        Me.P3.Name = "P3"
        Me.P3.Size = New System.Drawing.Size(926, 622)
        Me.P3.TabIndex = 2
        Me.P3.Text = "Dettagli"
        Me.P3.UseVisualStyleBackColor = True
        '
        'grdDetails
        '
        Me.grdDetails.DataSource = Nothing
        Me.grdDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdDetails.FullRowSelect = True
        Me.grdDetails.GridLines = True
        Me.grdDetails.HideSelection = False
        Me.grdDetails.Location = New System.Drawing.Point(0, 0)
        Me.grdDetails.MultiSelect = False
        Me.grdDetails.Name = "grdDetails"
        Me.grdDetails.OwnerDraw = True
        Me.grdDetails.SelectColumnsOnRightClickBehaviour = BrightIdeasSoftware.ObjectListView.ColumnSelectBehaviour.Submenu
        Me.grdDetails.SelectedColumnTint = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.grdDetails.ShowCommandMenuOnRightClick = True
        Me.grdDetails.Size = New System.Drawing.Size(926, 622)
        Me.grdDetails.TabIndex = 0
        Me.grdDetails.TintSortColumn = True
        Me.grdDetails.UseCompatibleStateImageBehavior = False
        Me.grdDetails.UseCustomSelectionColors = True
        Me.grdDetails.UseFiltering = True
        Me.grdDetails.View = System.Windows.Forms.View.Details
        '
        'frmEditorPictures
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(948, 720)
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.barMain)
        Me.Controls.Add(Me.barMenu)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.barMenu
        Me.Name = "frmEditorPictures"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Editor immagini"
        Me.panMain.ResumeLayout(False)
        Me.T1.ResumeLayout(False)
        Me.P1.ResumeLayout(False)
        Me.panPreviewSmall.ResumeLayout(False)
        Me.panPreviewSmall.PerformLayout()
        CType(Me.picPreviewSmall, System.ComponentModel.ISupportInitialize).EndInit()
        Me.P2.ResumeLayout(False)
        Me.panPreviewLarge.ResumeLayout(False)
        Me.panPreviewLarge.PerformLayout()
        CType(Me.picPreviewLarge, System.ComponentModel.ISupportInitialize).EndInit()
        Me.P3.ResumeLayout(False)
        CType(Me.grdDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents barMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents barMain As System.Windows.Forms.ToolStrip
    Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents T1 As System.Windows.Forms.TabControl
    Friend WithEvents P1 As System.Windows.Forms.TabPage
    Friend WithEvents P2 As System.Windows.Forms.TabPage
    Friend WithEvents P3 As System.Windows.Forms.TabPage
    Protected Friend WithEvents panPreviewSmall As System.Windows.Forms.Panel
    Protected Friend WithEvents picPreviewSmall As System.Windows.Forms.PictureBox
    Protected Friend WithEvents panPreviewLarge As System.Windows.Forms.Panel
    Protected Friend WithEvents picPreviewLarge As System.Windows.Forms.PictureBox
    Friend WithEvents grdDetails As Jallavik.Framework.UI.List.ucDataListView
End Class
End Namespace
