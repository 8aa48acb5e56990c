' Form whose constructor only builds the controls defined in its designer code.
Namespace Nduja
Public Class frmNdujaVersions

    Private cNdujaGUI As Legacy.clNdujaGUI

    Public Sub New()
        Me.InitializeComponent()

    End Sub

End Class
End Namespace
