Namespace UI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDialogOpenAsLink
    Inherits Jallavik.Framework.UI.DialogExtenders.FileDialogControlBase

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucDialogOpenAsLink))
        cheLink = New System.Windows.Forms.CheckBox()
        SuspendLayout()
        ' 
        ' cheLink
        ' 
        cheLink.AccessibleDescription = Nothing
        cheLink.AccessibleName = Nothing
        resources.ApplyResources(cheLink, "cheLink")
        cheLink.BackgroundImage = Nothing
        cheLink.Font = Nothing
        cheLink.Image = My.Resources.Resources.FTZZZLNKs16
        cheLink.MinimumSize = New Size(0, 24)
        cheLink.Name = "cheLink"
        cheLink.UseVisualStyleBackColor = True
        ' 
        ' ucDialogOpenAsLink
        ' 
        AccessibleDescription = Nothing
        AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        AutoScaleMode = AutoScaleMode.Font
        BackgroundImage = Nothing
        Controls.Add(cheLink)
        FileDlgStartLocation = Jallavik.Framework.UI.DialogExtenders.AddonWindowLocation.CenterParent
        Font = Nothing
        Name = "ucDialogOpenAsLink"
        ResumeLayout(False)
        PerformLayout()
    End Sub

#Region "WinControls"

    Friend WithEvents cheLink As CheckBox
#End Region

End Class
End Namespace
