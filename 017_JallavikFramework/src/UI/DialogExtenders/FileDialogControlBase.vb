' A panel of extra options shown with a file dialog (the ShowDialog extension here shows it; the
' "open as link" panel of 015 inherits FileDialogControlBase). Windows embeds such a panel into
' the dialog window through its hooks, which are not
' to be had here; this stand-in shows the panel in a small window beside the dialog while it is open.
Namespace Jallavik.Framework.UI.DialogExtenders

    Public Enum FileDialogType
        OPEN = 0
        SAVE = 1
    End Enum

    ''' <summary>Where the panel goes, relative to the dialog.</summary>
    Public Enum AddonWindowLocation
        [Default] = 0
        Right = 1
        Bottom = 2
        BottomRight = 3
        CenterParent = 4
    End Enum

    Public Class FileDialogControlBase
        Inherits UserControl

        Public Property FileDlgType As FileDialogType = FileDialogType.OPEN
        Public Property FileDlgStartLocation As AddonWindowLocation = AddonWindowLocation.Right
        Public Property FileDlgOkCaption As String = String.Empty
        Public Property FileDlgCaption As String = String.Empty

        ''' <summary>The dialog being shown, while it is open.</summary>
        Public Property MSDialog As FileDialog

        ''' <summary>The filter, filter index and file name ShowDialog gives its dialog; FileDlgFileName holds the chosen file after it.</summary>
        Public Property FileDlgFilter As String = String.Empty
        Public Property FileDlgFilterIndex As Integer = 1
        Public Property FileDlgFileName As String = String.Empty

        ''' <summary>Shows an open or save dialog (FileDlgType) made from the FileDlg* properties, with this panel beside it.</summary>
        Public Function ShowDialog(ByVal owner As IWin32Window) As DialogResult
            Using dialog As FileDialog = If(FileDlgType = FileDialogType.SAVE, CType(New SaveFileDialog(), FileDialog), New OpenFileDialog())
                dialog.Filter = FileDlgFilter
                dialog.FilterIndex = FileDlgFilterIndex
                dialog.FileName = FileDlgFileName
                If Not String.IsNullOrEmpty(FileDlgCaption) Then dialog.Title = FileDlgCaption
                Dim result As DialogResult = ShowDialogExt(dialog, owner)
                If result = DialogResult.OK Then
                    FileDlgFileName = dialog.FileName
                    FileDlgFilterIndex = dialog.FilterIndex
                End If
                Return result
            End Using
        End Function

        ''' <summary>Applies FileDlgOkCaption at once (the window title carries it here).</summary>
        Public Sub FileDlgOkCaptionForce()
            Dim frm As Form = Me.FindForm()
            If frm IsNot Nothing AndAlso Not String.IsNullOrEmpty(FileDlgOkCaption) Then frm.Text = FileDlgOkCaption
        End Sub

        ''' <summary>Shows the dialog with this panel beside it; returns the dialog's result.</summary>
        Public Function ShowDialogExt(ByVal dialog As FileDialog, ByVal owner As IWin32Window) As DialogResult
            MSDialog = dialog
            Using host As New Form()
                host.FormBorderStyle = FormBorderStyle.FixedToolWindow
                host.ShowInTaskbar = False
                host.StartPosition = FormStartPosition.CenterScreen
                host.Text = If(String.IsNullOrEmpty(FileDlgOkCaption), FileDlgCaption, FileDlgOkCaption)
                host.ClientSize = Me.Size
                Me.Dock = DockStyle.Fill
                host.Controls.Add(Me)
                host.Show(owner)
                Try
                    Return dialog.ShowDialog(owner)
                Finally
                    host.Controls.Remove(Me)
                    host.Close()
                    MSDialog = Nothing
                End Try
            End Using
        End Function

    End Class

End Namespace
