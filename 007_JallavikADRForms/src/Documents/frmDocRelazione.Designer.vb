Namespace Documents
  <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
      <Global.Jallavik.Framework.App.CALVIVANWindowAttribute("DocRelazione.doc", False)> _
      <Global.Jallavik.Framework.App.CALVIVANWindowAttribute("DocRelazione.RAI.doc", False)> _
      <Global.Jallavik.Framework.App.CALVIVANWindowAttribute("DocRelazione.RAA.doc", False)> _
      <Global.Jallavik.Framework.App.CALVIVANWindowAttribute("DocRelazione.RAX.doc", False)> _
      <Global.Jallavik.Framework.App.CALVIVANWindowAttribute("Doc.RAI.doc", False)> _
      <Global.Jallavik.Framework.App.CALVIVANWindowAttribute("Doc.RAA.doc", False)> _
      <Global.Jallavik.Framework.App.CALVIVANWindowAttribute("Doc.RAX.doc", False)> _
      <Global.Jallavik.Framework.App.CALVIVANWindowDescription("DocRelazione.RAI.doc", "  Tutti;Documenti", "Relazione iniziale ADR", 39)> _
      <Global.Jallavik.Framework.App.CALVIVANWindowDescription("DocRelazione.RAA.doc", "  Tutti;Documenti", "Relazione annuale ADR", 44)> _
      <Global.Jallavik.Framework.App.CALVIVANWindowDescription("DocRelazione.RAX.doc", "  Tutti;Documenti", "Relazione straordinaria ADR", 49)> _
    Partial Public Class frmDocRelazione
    Inherits Helpers.frmDocRelazione
    Implements Framework.App.IAppWinStyle

    Private barTableMan As ToolStrip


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

    'NOTA: la procedura che segue è richiesta da Windows Form Designer
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
      Me.panMain = New System.Windows.Forms.SplitContainer()
      CType(Me.errProv, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.panMain, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.panMain.SuspendLayout()
      Me.SuspendLayout()
      '
      'panMain
      '
      Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
      Me.panMain.Location = New System.Drawing.Point(0, 49)
      Me.panMain.Name = "panMain"
      Me.panMain.Size = New System.Drawing.Size(575, 420)
      Me.panMain.SplitterDistance = 226
      Me.panMain.TabIndex = 5
      '
      'frmDocRelazione
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.ClientSize = New System.Drawing.Size(575, 491)
      Me.Controls.Add(Me.panMain)
      Me.Name = "frmDocRelazione"
      Me.hlpProv.SetShowHelp(Me, True)
      Me.Text = "frmDocRelazione"
      Me.Controls.SetChildIndex(Me.panMain, 0)
      CType(Me.errProv, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.panMain, System.ComponentModel.ISupportInitialize).EndInit()
      Me.panMain.ResumeLayout(False)
      Me.ResumeLayout(False)
      Me.PerformLayout()

    End Sub
    Friend WithEvents panMain As System.Windows.Forms.SplitContainer
  End Class
End Namespace
