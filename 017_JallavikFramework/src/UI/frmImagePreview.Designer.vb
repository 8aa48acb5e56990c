Namespace Jallavik.Framework.UI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImagePreview
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImagePreview))
        Me.panTitolo = New System.Windows.Forms.Panel()
        Me.labJunk = New System.Windows.Forms.Label()
        Me.picIco = New System.Windows.Forms.PictureBox()
        Me.panConsole = New System.Windows.Forms.TableLayoutPanel()
        Me.buOk = New System.Windows.Forms.Button()
        Me.buCancel = New System.Windows.Forms.Button()
        Me.picPreview = New System.Windows.Forms.PictureBox()
        Me.panPreview = New System.Windows.Forms.Panel()
        Me.labData = New System.Windows.Forms.Label()
        Me.panTitolo.SuspendLayout()
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panConsole.SuspendLayout()
        CType(Me.picPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panPreview.SuspendLayout()
        Me.SuspendLayout()
        '
        'panTitolo
        '
        resources.ApplyResources(Me.panTitolo, "panTitolo")
        Me.panTitolo.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.panTitolo.Controls.Add(Me.labJunk)
        Me.panTitolo.Controls.Add(Me.picIco)
        Me.panTitolo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panTitolo.Name = "panTitolo"
        '
        'labJunk
        '
        resources.ApplyResources(Me.labJunk, "labJunk")
        Me.labJunk.BackColor = System.Drawing.Color.Transparent
        Me.labJunk.ImageKey = Nothing
        Me.labJunk.Name = "labJunk"
        '
        'picIco
        '
        resources.ApplyResources(Me.picIco, "picIco")
        Me.picIco.BackColor = System.Drawing.Color.Transparent
        Me.picIco.BackgroundImage = Global.My.Resources.Resources.frmImagePreviews32
        Me.picIco.Name = "picIco"
        Me.picIco.TabStop = False
        '
        'panConsole
        '
        resources.ApplyResources(Me.panConsole, "panConsole")
        Me.panConsole.Controls.Add(Me.buOk, 0, 0)
        Me.panConsole.Controls.Add(Me.buCancel, 0, 1)
        Me.panConsole.Name = "panConsole"
        '
        'buOk
        '
        resources.ApplyResources(Me.buOk, "buOk")
        Me.buOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.buOk.ImageKey = Nothing
        Me.buOk.Name = "buOk"
        Me.buOk.UseVisualStyleBackColor = True
        '
        'buCancel
        '
        resources.ApplyResources(Me.buCancel, "buCancel")
        Me.buCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.buCancel.ImageKey = Nothing
        Me.buCancel.Name = "buCancel"
        Me.buCancel.UseVisualStyleBackColor = True
        '
        'picPreview
        '
        resources.ApplyResources(Me.picPreview, "picPreview")
        Me.picPreview.Name = "picPreview"
        Me.picPreview.TabStop = False
        '
        'panPreview
        '
        resources.ApplyResources(Me.panPreview, "panPreview")
        Me.panPreview.Controls.Add(Me.picPreview)
        Me.panPreview.Name = "panPreview"
        '
        'labData
        '
        resources.ApplyResources(Me.labData, "labData")
        Me.labData.ImageKey = Nothing
        Me.labData.Name = "labData"
        '
        'frmImagePreview
        '
        Me.AcceptButton = Me.buOk
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.buCancel
        Me.Controls.Add(Me.labData)
        Me.Controls.Add(Me.panPreview)
        Me.Controls.Add(Me.panConsole)
        Me.Controls.Add(Me.panTitolo)
        Me.Name = "frmImagePreview"
        Me.panTitolo.ResumeLayout(False)
        CType(Me.picIco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panConsole.ResumeLayout(False)
        CType(Me.picPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panPreview.ResumeLayout(False)
        Me.panPreview.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Protected Friend WithEvents labData As System.Windows.Forms.Label
    Protected Friend WithEvents panTitolo As System.Windows.Forms.Panel
    Protected Friend WithEvents labJunk As System.Windows.Forms.Label
    Protected Friend WithEvents picIco As System.Windows.Forms.PictureBox
    Protected Friend WithEvents panConsole As System.Windows.Forms.TableLayoutPanel
    Protected Friend WithEvents buOk As System.Windows.Forms.Button
    Protected Friend WithEvents buCancel As System.Windows.Forms.Button
    Protected Friend WithEvents picPreview As System.Windows.Forms.PictureBox
    Protected Friend WithEvents panPreview As System.Windows.Forms.Panel
End Class
End Namespace
