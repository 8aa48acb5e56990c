<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmToolASEditing
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmToolASEditing))
        Me.panASEdit = New System.Windows.Forms.TableLayoutPanel()
        Me.labDocdtDoc = New System.Windows.Forms.Label()
        Me.comDocdtDoc = New System.Windows.Forms.DateTimePicker()
        Me.labDocFirma = New System.Windows.Forms.Label()
        Me.txtDocFirma = New System.Windows.Forms.TextBox()
        Me.labDocMansione = New System.Windows.Forms.Label()
        Me.txtDocMansione = New System.Windows.Forms.TextBox()
        Me.buDataDefault = New System.Windows.Forms.Button()
        Me.buFirmaDefault = New System.Windows.Forms.Button()
        Me.buMansioneDefault = New System.Windows.Forms.Button()
        Me.panASEdit.SuspendLayout()
        Me.SuspendLayout()
        '
        'panASEdit
        '
        resources.ApplyResources(Me.panASEdit, "panASEdit")
        Me.panASEdit.Controls.Add(Me.labDocdtDoc, 0, 0)
        Me.panASEdit.Controls.Add(Me.comDocdtDoc, 1, 0)
        Me.panASEdit.Controls.Add(Me.labDocFirma, 0, 1)
        Me.panASEdit.Controls.Add(Me.txtDocFirma, 1, 1)
        Me.panASEdit.Controls.Add(Me.labDocMansione, 0, 2)
        Me.panASEdit.Controls.Add(Me.txtDocMansione, 1, 2)
        Me.panASEdit.Controls.Add(Me.buDataDefault, 2, 0)
        Me.panASEdit.Controls.Add(Me.buFirmaDefault, 2, 1)
        Me.panASEdit.Controls.Add(Me.buMansioneDefault, 2, 2)
        Me.panASEdit.Name = "panASEdit"
        '
        'labDocdtDoc
        '
        resources.ApplyResources(Me.labDocdtDoc, "labDocdtDoc")
        Me.labDocdtDoc.Name = "labDocdtDoc"
        '
        'comDocdtDoc
        '
        resources.ApplyResources(Me.comDocdtDoc, "comDocdtDoc")
        Me.comDocdtDoc.Name = "comDocdtDoc"
        '
        'labDocFirma
        '
        resources.ApplyResources(Me.labDocFirma, "labDocFirma")
        Me.labDocFirma.Name = "labDocFirma"
        '
        'txtDocFirma
        '
        resources.ApplyResources(Me.txtDocFirma, "txtDocFirma")
        Me.txtDocFirma.Name = "txtDocFirma"
        '
        'labDocMansione
        '
        resources.ApplyResources(Me.labDocMansione, "labDocMansione")
        Me.labDocMansione.Name = "labDocMansione"
        '
        'txtDocMansione
        '
        resources.ApplyResources(Me.txtDocMansione, "txtDocMansione")
        Me.txtDocMansione.Name = "txtDocMansione"
        '
        'buDataDefault
        '
        resources.ApplyResources(Me.buDataDefault, "buDataDefault")
        Me.buDataDefault.Name = "buDataDefault"
        Me.buDataDefault.UseVisualStyleBackColor = True
        '
        'buFirmaDefault
        '
        resources.ApplyResources(Me.buFirmaDefault, "buFirmaDefault")
        Me.buFirmaDefault.Name = "buFirmaDefault"
        Me.buFirmaDefault.UseVisualStyleBackColor = True
        '
        'buMansioneDefault
        '
        resources.ApplyResources(Me.buMansioneDefault, "buMansioneDefault")
        Me.buMansioneDefault.Name = "buMansioneDefault"
        Me.buMansioneDefault.UseVisualStyleBackColor = True
        '
        'frmToolASEditing
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panASEdit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "frmToolASEditing"
        Me.panASEdit.ResumeLayout(False)
        Me.panASEdit.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panASEdit As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents labDocdtDoc As System.Windows.Forms.Label
    Friend WithEvents comDocdtDoc As System.Windows.Forms.DateTimePicker
    Friend WithEvents labDocFirma As System.Windows.Forms.Label
    Friend WithEvents txtDocFirma As System.Windows.Forms.TextBox
    Friend WithEvents labDocMansione As System.Windows.Forms.Label
    Friend WithEvents txtDocMansione As System.Windows.Forms.TextBox
    Friend WithEvents buDataDefault As System.Windows.Forms.Button
    Friend WithEvents buFirmaDefault As System.Windows.Forms.Button
    Friend WithEvents buMansioneDefault As System.Windows.Forms.Button
End Class
