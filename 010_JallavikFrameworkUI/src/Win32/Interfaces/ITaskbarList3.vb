' Declares the shell taskbar COM interface so managed code can drive a window's taskbar button,
' progress display, overlay icon and thumbnail toolbar by window handle. The ITaskbarList and
' ITaskbarList2 members are repeated ahead of the ITaskbarList3 ones because COM calls by vtable
' slot, so this declaration order must not change. HrInit has to be called once on a new instance
' before any other member is used. Since the members are Subs without PreserveSig, a failing
' HRESULT is raised as an exception.
Imports System.Runtime.InteropServices
Imports Jallavik.Framework.UI.Win32.Structures
Imports Jallavik.Framework.UI.Win32.Enums

Namespace Win32.Interfaces

    ''' <summary>
    ''' Represents the COM Windows Taskbar COM object
    ''' </summary>
    <ComImport()>
    <Guid("ea1afb91-9e28-4b86-90e9-9e9f8a5eefaf")>
    <InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
    Public Interface ITaskbarList3

        ' ITaskbarList
        Sub HrInit()
        Sub AddTab(<[In]()> ByVal hWnd As IntPtr)
        Sub DeleteTab(<[In]()> ByVal hWnd As IntPtr)
        Sub ActivateTab(<[In]()> ByVal hWnd As IntPtr)
        Sub SetActiveAlt(<[In]()> ByVal hWnd As IntPtr)

        ' ITaskbarList2
        Sub MarkFullscreenWindow(
            <[In]()> ByVal hWnd As IntPtr,
            <[In]()> ByVal fFullscreen As Integer)

        ' ITaskbarList3
        Sub SetProgressValue(
            ByVal hWnd As IntPtr,
            ByVal ullCompleted As ULong,
            ByVal ullTotal As ULong)
        Sub SetProgressState(
            ByVal hWnd As IntPtr,
            ByVal tbpFlags As TBPFLAG)

        Sub RegisterTab(
            <[In]()> ByVal hWndTab As IntPtr,
            <[In]()> ByVal hWndMDI As IntPtr)
        Sub UnregisterTab(
            <[In]()> ByVal hWndTab As IntPtr)
        Sub SetTabOrder(
            <[In]()> ByVal hWndTab As IntPtr,
            <[In]()> ByVal hWndInsertBefore As IntPtr)
        Sub SetTabActive(
            <[In]()> ByVal hWndTab As IntPtr,
            <[In]()> ByVal hWndMDI As IntPtr,
            <[In]()> ByVal tbatFlags As TBATFLAG)
        ''' <summary>
        ''' cButtons should equal the length of pButton, because LPArray passes only a pointer to
        ''' the first element and the shell reads that many entries.
        ''' </summary>
        Sub ThumbBarAddButtons(
            <[In]()> ByVal hWnd As IntPtr,
            <[In]()> ByVal cButtons As UInteger,
            <MarshalAs(UnmanagedType.LPArray)> ByVal pButton As THUMBBUTTON())
        Sub ThumbBarUpdateButtons(
            <[In]()> ByVal hWnd As IntPtr,
            <[In]()> ByVal cButtons As UInteger,
            <MarshalAs(UnmanagedType.LPArray)> ByVal pButton As THUMBBUTTON())
        Sub ThumbBarSetImageList(
            <[In]()> ByVal hWnd As IntPtr,
            <[In]()> ByVal himl As IntPtr)
        Sub SetOverlayIcon(
            <[In]()> ByVal hWnd As IntPtr,
            <[In]()> ByVal hIcon As IntPtr,
            <[In]()> ByVal pszDescription As String)
        Sub SetThumbnailTooltip(
            <[In]()> ByVal hWnd As IntPtr,
            <[In]()> ByVal pszTip As String)
        ''' <summary>
        ''' RECT goes ByRef so the native side receives a pointer to the clip rectangle.
        ''' </summary>
        Sub SetThumbnailClip(
            <[In]()> ByVal hWnd As IntPtr,
            <[In]()> ByRef prcClip As RECT)
    End Interface

End Namespace
