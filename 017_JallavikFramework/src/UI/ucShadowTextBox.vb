' TextBox subclass whose own window procedure draws the grey ShadowText placeholder, centred,
' whenever the box is empty and unfocused. WndProc handles WM_PAINT itself: BeginPaint supplies a
' device context, GDI+ draws on it through Graphics.FromHdc, and EndPaint ends the paint cycle.
' Every other message goes on to the procedure saved in lpPrevWndFunc. priHandleDestroyed writes
' that saved address back into the window, so lpPrevWndFunc must hold the earlier procedure before
' either WndProc or priHandleDestroyed runs.
Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.Windows.Forms

Namespace Jallavik.Framework.UI
Public Class ucShadowTextBox
    Inherits TextBox

    '-------------------------------------------------------------------------------
    'Private variables/controls
    '-------------------------------------------------------------------------------

    Private lpPrevWndFunc As IntPtr
    ''' <summary>
    ''' GWL_WNDPROC is the Get/SetWindowLong index that reads or replaces a window's procedure
    ''' address.
    ''' </summary>
    Private Const GWL_WNDPROC As Integer = -4
    Private Const WM_PAINT As Integer = &HF
    Private Const WM_ERASEBKGND As Integer = &H14

    Private brush As New SolidBrush(SystemColors.ControlText)
    ''' <summary>
    ''' Starts empty, so the placeholder draws nothing until ShadowText is set.
    ''' </summary>
    Private sShadowText As String = ""

    '-------------------------------------------------------------------------------
    'API methods etc
    '-------------------------------------------------------------------------------

    <DllImport("user32.dll", EntryPoint:="CallWindowProc")> _
    Private Shared Function CallWindowProc(ByVal lpPrevWndFunc As IntPtr, ByVal hWnd As IntPtr, ByVal Msg As UInteger, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
    End Function

    'The below function will override the Windows Proc
    <DllImport("user32.dll", EntryPoint:="SetWindowLong", SetLastError:=True)> _
    Private Shared Function SetWindowLong(ByVal hWnd As IntPtr, ByVal nIndex As Integer, ByVal newProc As WndProcDelegate) As Integer
    End Function

    'This is required as we have declared two functions with the same name
    <DllImport("user32.dll", EntryPoint:="SetWindowLong", SetLastError:=True)> _
    Private Shared Function SetWindowLong(ByVal hWnd As IntPtr, ByVal nIndex As Integer, ByVal newProc As IntPtr) As Integer
    End Function

    'This will get the address of the original Windows Procedure
    <DllImport("user32.dll", EntryPoint:="GetWindowLong", SetLastError:=True)> _
    Private Shared Function GetWindowLong(ByVal hWnd As IntPtr, ByVal nIndex As Integer) As IntPtr
    End Function

    ''' <summary>
    ''' Sequential layout, matching the native struct, lets BeginPaint fill it and EndPaint read it
    ''' back; the 32-byte reserved array keeps the marshalled size correct.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Private Structure PAINTSTRUCT
        Public hdc As IntPtr
        Public fErase As Boolean
        Public rcPaint As RECT
        Public fRestore As Boolean
        Public fIncUpdate As Boolean
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=32)> _
        Public rgbReserved() As Byte
    End Structure

    <StructLayout(LayoutKind.Sequential)> _
    Public Structure RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure

    <DllImport("user32.dll", EntryPoint:="BeginPaint")> _
    Private Shared Function BeginPaint(ByVal hwnd As IntPtr, ByRef lpPaint As PAINTSTRUCT) As IntPtr
    End Function

    <DllImport("user32.dll", EntryPoint:="EndPaint")> _
    Private Shared Function EndPaint(ByVal hWnd As IntPtr, ByRef lpPaint As PAINTSTRUCT) As Boolean
    End Function

    Private Delegate Function WndProcDelegate(ByVal hWnd As IntPtr, ByVal msg As UInteger, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr


    ''' <summary>
    ''' The setter does not invalidate the control, so a new value appears only at the next repaint.
    ''' </summary>
    Public Overridable Property ShadowText() As String
        Get
            Return sShadowText
        End Get
        Set(ByVal value As String)
            sShadowText = value
        End Set
    End Property

    Sub New()
        MyBase.New()
    End Sub

    Private Sub priHandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Puts the saved procedure back into the window, so later messages no longer reach the
        ' managed WndProc.
        SetWindowLong(Me.Handle, GWL_WNDPROC, lpPrevWndFunc)
    End Sub

    'The below function will be used as the new Windows Procedure
    Protected Function WndProc(ByVal hWnd As IntPtr, ByVal msg As UInteger, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr

        Select Case msg
            Case WM_PAINT

                ' The same struct, filled by BeginPaint, must be passed to EndPaint to close that
                ' paint cycle.
                Dim psPaintStruct As New PAINTSTRUCT()

                ' Call the  BeginPaint() function to get the HDC value.
                Using drawGraphic As Graphics = Graphics.FromHdc(BeginPaint(hWnd, psPaintStruct))
                    ' Using GDI+ to draw
                    If MyBase.Text = String.Empty And Not Focused Then
                        ' The rectangle covers the whole client area from the rendering origin, so
                        ' centring on both axes places the placeholder in the middle of the box.
                        Dim rc As New Drawing.Rectangle(drawGraphic.RenderingOrigin.X, drawGraphic.RenderingOrigin.Y, ClientSize.Width, ClientSize.Height)

                        Using drawFormat As StringFormat = New StringFormat()
                            drawFormat.Alignment = StringAlignment.Center
                            drawFormat.LineAlignment = StringAlignment.Center
                            drawGraphic.DrawString(ShadowText, Me.Font, Brushes.Gray, rc, drawFormat)
                        End Using
                    End If
                End Using

                ' Call the  EndPaint() function to decrement the update region that is created in the BeginPaint() function. 
                EndPaint(hWnd, psPaintStruct)
                ' Zero tells Windows the paint was handled; the previous procedure never sees
                ' WM_PAINT.
                Return IntPtr.Zero
            Case Else

                ' Forwarding keeps input, focus and all other default TextBox behaviour.
                Return CallWindowProc(lpPrevWndFunc, hWnd, msg, wParam, lParam)
        End Select
    End Function

End Class
End Namespace
