<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmToolConds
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmToolConds))
        Me.labJunk = New System.Windows.Forms.Label()
        Me.lisConds = New System.Windows.Forms.ListBox()
        Me.buAdd = New System.Windows.Forms.Button()
        Me.txtCurrent = New System.Windows.Forms.TextBox()
        Me.buDel = New System.Windows.Forms.Button()
        Me.buCancel = New System.Windows.Forms.Button()
        Me.buOK = New System.Windows.Forms.Button()
        Me.bsList = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.bsList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'labJunk
        '
        resources.ApplyResources(Me.labJunk, "labJunk")
        Me.labJunk.BackColor = System.Drawing.Color.Transparent
        Me.labJunk.ImageKey = Nothing
        Me.labJunk.Name = "labJunk"
        '
        'lisConds
        '
        resources.ApplyResources(Me.lisConds, "lisConds")
        Me.lisConds.FormattingEnabled = True
        Me.lisConds.Name = "lisConds"
        '
        'buAdd
        '
        resources.ApplyResources(Me.buAdd, "buAdd")
        Me.buAdd.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrAdds16
        Me.buAdd.ImageKey = Nothing
        Me.buAdd.Name = "buAdd"
        Me.buAdd.UseVisualStyleBackColor = True
        '
        'txtCurrent
        '
        resources.ApplyResources(Me.txtCurrent, "txtCurrent")
        Me.txtCurrent.Name = "txtCurrent"
        Me.txtCurrent.ReadOnly = True
        '
        'buDel
        '
        resources.ApplyResources(Me.buDel, "buDel")
        Me.buDel.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrDels16
        Me.buDel.ImageKey = Nothing
        Me.buDel.Name = "buDel"
        Me.buDel.UseVisualStyleBackColor = True
        '
        'buCancel
        '
        resources.ApplyResources(Me.buCancel, "buCancel")
        Me.buCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.buCancel.ImageKey = Nothing
        Me.buCancel.Name = "buCancel"
        Me.buCancel.UseVisualStyleBackColor = True
        '
        'buOK
        '
        resources.ApplyResources(Me.buOK, "buOK")
        Me.buOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.buOK.ImageKey = Nothing
        Me.buOK.Name = "buOK"
        Me.buOK.UseVisualStyleBackColor = True
        '
        'frmToolConds
        '
        Me.AcceptButton = Me.buOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.buCancel
        Me.Controls.Add(Me.lisConds)
        Me.Controls.Add(Me.labJunk)
        Me.Controls.Add(Me.txtCurrent)
        Me.Controls.Add(Me.buAdd)
        Me.Controls.Add(Me.buDel)
        Me.Controls.Add(Me.buOK)
        Me.Controls.Add(Me.buCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmToolConds"
        Me.ShowInTaskbar = False
        CType(Me.bsList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents labJunk As System.Windows.Forms.Label
    Friend WithEvents lisConds As ListBox
    Friend WithEvents buAdd As Button
    Friend WithEvents txtCurrent As TextBox
    Friend WithEvents buDel As Button
    Friend WithEvents buCancel As Button
    Friend WithEvents buOK As Button
    Friend WithEvents bsList As BindingSource
End Class
