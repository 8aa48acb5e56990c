Namespace Tools
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmToolONUSelector
    Inherits Jallavik.Framework.UI.DockingSuite.Docking.DockContent

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.grdONU = New Jallavik.ADR.Core.UI.Grid.ucGrdONU()
        Me.barTool = New System.Windows.Forms.ToolStrip()
        Me.SuspendLayout()
        '
        'grdONU
        '
        Me.grdONU.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdONU.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.grdONU.Location = New System.Drawing.Point(0, 0)
        Me.grdONU.Name = "grdONU"
        Me.grdONU.Size = New System.Drawing.Size(725, 202)
        Me.grdONU.TabIndex = 2
        '
        'barTool
        '
        Me.barTool.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barTool.Location = New System.Drawing.Point(0, 202)
        Me.barTool.Name = "barTool"
        Me.barTool.Size = New System.Drawing.Size(725, 25)
        Me.barTool.TabIndex = 3
        Me.barTool.Text = "ToolStrip1"
        '
        'frmToolONUSelector
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(725, 227)
        Me.Controls.Add(Me.grdONU)
        Me.Controls.Add(Me.barTool)
        Me.Name = "frmToolONUSelector"
        Me.Text = "frmToolONUSelector"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents grdONU As Jallavik.ADR.Core.UI.Grid.ucGrdONU
    Friend WithEvents barTool As System.Windows.Forms.ToolStrip
End Class
End Namespace
