' Adds a ShowDialog overload for file dialogs that sets the control base to open or save mode and
' then shows the dialog through it.
Imports Jallavik.Framework.UI.DialogExtenders

Namespace Jallavik.Framework.UI.DialogExtenders
    Public Module Extensions
        <System.Runtime.CompilerServices.Extension()>
        Public Function ShowDialog(frmDialog As FileDialog, ctrl As FileDialogControlBase, owner As System.Windows.Forms.IWin32Window) As DialogResult
            ctrl.FileDlgType = If(TypeOf frmDialog Is SaveFileDialog, FileDialogType.SAVE, FileDialogType.OPEN)

            If ctrl.ShowDialogExt(frmDialog, owner) = DialogResult.OK Then
                Return DialogResult.OK
            Else
                ' Every result other than OK, such as Cancel, is reported as Ignore.
                Return DialogResult.Ignore
            End If
        End Function
    End Module
End Namespace
