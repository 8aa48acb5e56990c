' Describes one thumbnail toolbar button for ITaskbarList3; szTip marshals as a fixed inline
' 260-character Unicode buffer, so longer tooltips get truncated.
Imports System.Runtime.InteropServices
Imports Jallavik.Framework.UI.Win32.Enums

Namespace Win32.Structures

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)>
    Public Structure THUMBBUTTON
        Public dwMask As THUMBBUTTONMASK
        Public iId As UInteger
        Public iBitmap As UInteger
        Public hIcon As System.IntPtr
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)>
        Public szTip As String
        Public dwFlags As THUMBBUTTONFLAGS
    End Structure

End Namespace
