Namespace App
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMsgBoxExtraInfoHtml
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMsgBoxExtraInfoHtml))
        Me.panMain = New System.Windows.Forms.TableLayoutPanel()
        Me.buOK = New System.Windows.Forms.Button()
        Me.buCancel = New System.Windows.Forms.Button()
        Me.labInfo = New Jallavik.Framework.UI.HtmlRenderer.WinForms.HtmlPanel()
        Me.panMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'panMain
        '
        resources.ApplyResources(Me.panMain, "panMain")
        Me.panMain.Controls.Add(Me.buOK, 1, 0)
        Me.panMain.Controls.Add(Me.buCancel, 2, 0)
        Me.panMain.Name = "panMain"
        '
        'buOK
        '
        resources.ApplyResources(Me.buOK, "buOK")
        Me.buOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.buOK.Name = "buOK"
        Me.buOK.UseVisualStyleBackColor = True
        '
        'buCancel
        '
        resources.ApplyResources(Me.buCancel, "buCancel")
        Me.buCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.buCancel.Name = "buCancel"
        Me.buCancel.UseVisualStyleBackColor = True
        '
        'labInfo
        '
        resources.ApplyResources(Me.labInfo, "labInfo")
        Me.labInfo.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.labInfo.BaseStylesheet = Nothing
        Me.labInfo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.labInfo.Name = "labInfo"
        '
        'frmMsgBoxExtraInfoHtml
        '
        Me.AcceptButton = Me.buOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.buCancel
        Me.Controls.Add(Me.labInfo)
        Me.Controls.Add(Me.panMain)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMsgBoxExtraInfoHtml"
        Me.TopMost = True
        Me.panMain.ResumeLayout(False)
        Me.panMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

End Sub

    Friend WithEvents panMain As TableLayoutPanel
    Friend WithEvents buOK As Button
    Friend WithEvents buCancel As Button
    Friend WithEvents labInfo As Jallavik.Framework.UI.HtmlRenderer.WinForms.HtmlPanel
End Class
End Namespace
