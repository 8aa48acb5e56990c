Namespace UI.Controls

  <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
  Partial Class ucCampoREQEditingControl
    Inherits System.Windows.Forms.UserControl

    'UserControl esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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
      Me.panMain = New System.Windows.Forms.SplitContainer
      CType(Me.panMain, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.panMain.SuspendLayout()
      Me.SuspendLayout()
      '
      'panMain
      '
      Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
      Me.panMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
      Me.panMain.Location = New System.Drawing.Point(0, 0)
      Me.panMain.Name = "panMain"
      Me.panMain.Orientation = System.Windows.Forms.Orientation.Horizontal
      Me.panMain.Panel1MinSize = 50
      Me.panMain.Panel2MinSize = 50
      Me.panMain.Size = New System.Drawing.Size(400, 400)
      Me.panMain.SplitterDistance = 200
      Me.panMain.TabIndex = 4
      '
      'ucCampoREQEditingControl
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.Controls.Add(Me.panMain)
      Me.Name = "ucCampoREQEditingControl"
      Me.Size = New System.Drawing.Size(400, 400)
      CType(Me.panMain, System.ComponentModel.ISupportInitialize).EndInit()
      Me.panMain.ResumeLayout(False)
      Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panMain As System.Windows.Forms.SplitContainer

  End Class

End Namespace
