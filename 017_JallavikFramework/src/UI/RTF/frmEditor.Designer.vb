Namespace Jallavik.Framework.UI.RTF
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditor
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
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditor))
        Me.panEditor = New System.Windows.Forms.Panel()
        Me.buCancel = New System.Windows.Forms.Button()
        Me.buOK = New System.Windows.Forms.Button()
        Me.buDelete = New System.Windows.Forms.Button()
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.panMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'panEditor
        '
        Me.panMain.SetColumnSpan(Me.panEditor, 4)
        resources.ApplyResources(Me.panEditor, "panEditor")
        Me.panEditor.Name = "panEditor"
        '
        'buCancel
        '
        Me.buCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.buCancel, "buCancel")
        Me.buCancel.Name = "buCancel"
        Me.buCancel.UseVisualStyleBackColor = True
        '
        'buOK
        '
        Me.buOK.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.buOK, "buOK")
        Me.buOK.Name = "buOK"
        Me.buOK.UseVisualStyleBackColor = True
        '
        'buDelete
        '
        resources.ApplyResources(Me.buDelete, "buDelete")
        Me.buDelete.Name = "buDelete"
        Me.buDelete.UseVisualStyleBackColor = True
        '
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.Controls.Add(Me.panEditor, 0, 0)
        Me.panMain.Controls.Add(Me.buCancel, 3, 1)
        Me.panMain.Controls.Add(Me.buOK, 2, 1)
        Me.panMain.Controls.Add(Me.buDelete, 0, 1)
        Me.panMain.Name = "panMain"
        '
        'frmEditor
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panMain)
        Me.Name = "frmEditor"
        Me.panMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents panEditor As System.Windows.Forms.Panel
    Friend WithEvents buCancel As System.Windows.Forms.Button
    Friend WithEvents buOK As System.Windows.Forms.Button
    Friend WithEvents buDelete As System.Windows.Forms.Button
    Friend WithEvents panMain As System.Windows.Forms.TableLayoutPanel
End Class
End Namespace
