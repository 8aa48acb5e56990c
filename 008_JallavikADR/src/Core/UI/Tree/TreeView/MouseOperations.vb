' A press or release of a mouse button where the cursor stands, given to the control under the cursor.
Imports System.Reflection
Imports System.Windows.Forms

Namespace Core.UI.Tree.TreeView

    <Flags()>
    Public Enum MouseEventFlags
        LEFTDOWN = &H2
        LEFTUP = &H4
        RIGHTDOWN = &H8
        RIGHTUP = &H10
    End Enum

    Public NotInheritable Class MouseOperations

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Gives the control under the cursor (in the active window) the press or release of the button,
        ''' at the cursor's position.
        ''' </summary>
        Public Shared Sub MouseEvent(ByVal value As MouseEventFlags)
            Dim frm As Form = Form.ActiveForm
            If frm Is Nothing Then Exit Sub
            Dim ctl As Control = frm
            Dim child As Control = ctl.GetChildAtPoint(ctl.PointToClient(Cursor.Position), GetChildAtPointSkip.Invisible)
            While child IsNot Nothing
                ctl = child
                child = ctl.GetChildAtPoint(ctl.PointToClient(Cursor.Position), GetChildAtPointSkip.Invisible)
            End While
            Dim pt As Drawing.Point = ctl.PointToClient(Cursor.Position)
            Dim btn As MouseButtons = If((value And (MouseEventFlags.RIGHTDOWN Or MouseEventFlags.RIGHTUP)) <> 0, MouseButtons.Right, MouseButtons.Left)
            Dim args As New MouseEventArgs(btn, 1, pt.X, pt.Y, 0)
            Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
            If (value And (MouseEventFlags.LEFTDOWN Or MouseEventFlags.RIGHTDOWN)) <> 0 Then
                GetType(Control).GetMethod("OnMouseDown", flags).Invoke(ctl, New Object() {args})
            End If
            If (value And (MouseEventFlags.LEFTUP Or MouseEventFlags.RIGHTUP)) <> 0 Then
                GetType(Control).GetMethod("OnMouseUp", flags).Invoke(ctl, New Object() {args})
                GetType(Control).GetMethod("OnMouseClick", flags).Invoke(ctl, New Object() {args})
            End If
        End Sub

    End Class

End Namespace
