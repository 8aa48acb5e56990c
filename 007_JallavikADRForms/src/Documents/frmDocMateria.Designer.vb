Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI.FormManager

Namespace Documents
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocMateria
    Inherits Jallavik.Framework.UI.FormManager.Forms.frmDoc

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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.panMain = New System.Windows.Forms.SplitContainer()
        Me.grdONU = New Jallavik.ADR.Core.UI.Grid.ucGrdONU()
        Me.uHeaderPage = New Jallavik.Framework.UI.ucHeaderPanel()
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMain.Panel1.SuspendLayout()
        Me.panMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'panMain
        '
        Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.panMain.Location = New System.Drawing.Point(0, 97)
        Me.panMain.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.panMain.Name = "panMain"
        Me.panMain.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'panMain.Panel1
        '
        Me.panMain.Panel1.Controls.Add(Me.grdONU)
        Me.panMain.Panel1.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.panMain.Panel1MinSize = 100
        Me.panMain.Panel2.AutoScroll = True
        Me.panMain.Size = New System.Drawing.Size(1065, 764)
        Me.panMain.SplitterDistance = 200
        Me.panMain.SplitterWidth = 6
        Me.panMain.TabIndex = 3
        '
        'grdONU
        '
        Me.grdONU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdONU.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.grdONU.Location = New System.Drawing.Point(0, 3)
        Me.grdONU.Margin = New System.Windows.Forms.Padding(0)
        Me.grdONU.Name = "grdONU"
        Me.grdONU.Size = New System.Drawing.Size(1065, 197)
        Me.grdONU.TabIndex = 0
        '
        'uHeaderPage
        '
        Me.uHeaderPage.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Me.uHeaderPage.BorderStyle = Jallavik.Framework.UI.BorderStyles.SingleLine
        Me.uHeaderPage.CaptionBeginColor = System.Drawing.SystemColors.InactiveCaption
        Me.uHeaderPage.CaptionEndColor = System.Drawing.SystemColors.ActiveCaption
        Me.uHeaderPage.CaptionFont = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.uHeaderPage.CaptionGradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.uHeaderPage.CaptionHeight = 46
        Me.uHeaderPage.CaptionPosition = Jallavik.Framework.UI.CaptionPositions.Top
        Me.uHeaderPage.CaptionText = "ucHeaderPanel"
        Me.uHeaderPage.CaptionVisible = True
        Me.uHeaderPage.Dock = System.Windows.Forms.DockStyle.Top
        Me.uHeaderPage.GradientDirection = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.uHeaderPage.GradientEnd = System.Drawing.SystemColors.Window
        Me.uHeaderPage.GradientStart = System.Drawing.SystemColors.Window
        Me.uHeaderPage.Location = New System.Drawing.Point(0, 49)
        Me.uHeaderPage.Name = "uHeaderPage"
        Me.uHeaderPage.PanelIcon = Nothing
        Me.uHeaderPage.PanelIconImageList = Nothing
        Me.uHeaderPage.PanelIconIndex = 0
        Me.uHeaderPage.PanelIconVisible = True
        Me.uHeaderPage.Size = New System.Drawing.Size(1065, 48)
        Me.uHeaderPage.TabIndex = 4
        Me.uHeaderPage.TextAntialias = True
        '
        'frmDocMateria
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 21.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1065, 883)
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.uHeaderPage)
        Me.Name = "frmDocMateria"
        Me.hlpProv.SetShowHelp(Me, True)
        Me.Text = "frmDocMateria"
        Me.Controls.SetChildIndex(Me.uHeaderPage, 0)
        Me.Controls.SetChildIndex(Me.panMain, 0)
        CType(Me.errProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.Panel1.ResumeLayout(False)
        CType(Me.panMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents panMain As System.Windows.Forms.SplitContainer
    Friend WithEvents grdONU As Jallavik.ADR.Core.UI.Grid.ucGrdONU
    Friend WithEvents uHeaderPage As Jallavik.Framework.UI.ucHeaderPanel

End Class
End Namespace
