' Mirrors the native PAINTSTRUCT with sequential layout so field offsets match; rgbReserved
' marshals as a fixed inline 32-byte block and must hold exactly 32 bytes.
Imports System.Runtime.InteropServices

Namespace Win32.Structures

    ''' <summary>
    ''' Paint structure used for custom form paint
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=8)>
    Public Structure PAINTSTRUCT
        Public hdc As IntPtr
        Public fErase As Integer
        Public rcPaint As RECT
        Public fRestore As Integer
        Public fIncUpdate As Integer

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=32)>
        Public rgbReserved As Byte()
    End Structure

End Namespace
