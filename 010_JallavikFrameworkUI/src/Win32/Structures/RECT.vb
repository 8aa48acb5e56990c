' The Windows RECT structure that PAINTSTRUCT and ITaskbarList3
' pass to Windows.
Imports System.Runtime.InteropServices

Namespace Win32.Structures

    ''' <summary>
    ''' A rectangle by its edges, in pixels.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Public Structure RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure

End Namespace
