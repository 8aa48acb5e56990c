' The Windows share interface (IDataTransferManagerInterop) that
' DataTransferManagerHelper asks the Windows Runtime for. There is none under Mono, where the
' helper's Init reports sharing as unsupported.
Imports System.Runtime.InteropServices

Namespace Win32.Interfaces

    <ComImport()>
    <Guid("3A3DCD6C-3EAB-43DC-BCDE-45671CE800C8")>
    <InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface IDataTransferManagerInterOp

        ''' <summary>
        ''' Gets the data transfer manager of a window.
        ''' </summary>
        Sub GetForWindow(<[In]()> ByVal appWindow As IntPtr, <[In]()> ByRef riid As Guid, <Out(), MarshalAs(UnmanagedType.IInspectable)> ByRef dataTransferManager As Object)

        ''' <summary>
        ''' Shows the share window for a window.
        ''' </summary>
        Function ShowShareUIForWindow(ByVal appWindow As IntPtr) As IntPtr

    End Interface

End Namespace
