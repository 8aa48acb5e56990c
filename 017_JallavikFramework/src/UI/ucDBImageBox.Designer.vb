Namespace Jallavik.Framework.UI
Partial Class ucDBImageBox
    Inherits System.Windows.Forms.PictureBox

    'Dispose is overridden to dispose of the component list.
    Protected Overloads Overrides Sub Dispose(disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.Container = Nothing

    ' NOTE: The Windows Form Designer may modify this procedure.
    ' Do not make changes to this procedure in the code editor.
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

End Class
End Namespace
