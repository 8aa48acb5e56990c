' The Win32 declarations
' that the controls, the theme manager and the progress form call. Under Mono these Windows entry
' points are missing; each caller already guards or catches the call. TaskbarListClass is the
' Windows taskbar progress object: there is no COM here, so it keeps the state it is given.
Imports System.Runtime.InteropServices

Namespace Jallavik.Framework

    ''' <summary>
    ''' Holds the Win32 constants, structures and entry points as shared members only; the private
    ''' constructor below keeps the class from being created.
    ''' </summary>
    Public NotInheritable Class NativeMethods

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Pointer-sized forms of the Win32 BOOL values, for messages that pass or return a BOOL in
        ''' a wParam, lParam or result slot; the names are bracketed because False and True are
        ''' keywords.
        ''' </summary>
        Public Shared ReadOnly [FALSE] As IntPtr = IntPtr.Zero
        Public Shared ReadOnly [TRUE] As IntPtr = New IntPtr(1)

        ''' <summary>
        ''' WM_NCCALCSIZE and WM_NCPAINT also appear in the Message enum with the same values, so
        ''' callers can compare a message number either as an Integer or as an enum member.
        ''' </summary>
        Public Const WS_EX_CLIENTEDGE As Integer = &H200
        Public Const WM_NCCALCSIZE As Integer = &H83
        Public Const WM_NCPAINT As Integer = &H85
        ''' <summary>
        ''' Part and state ids of the visual-styles Edit class, passed as iPartId and iStateId to
        ''' the theme functions below.
        ''' </summary>
        Public Const EP_EDITTEXT As Integer = 1
        Public Const ETS_NORMAL As Integer = 1
        Public Const EPSN_NORMAL As Integer = 1

        Public Enum Message As Integer
            WM_PAINT = &HF
            WM_NCCALCSIZE = &H83
            WM_NCPAINT = &H85
        End Enum

        ''' <summary>
        ''' The four Integer fields in left, top, right, bottom order, with sequential layout, match
        ''' the Win32 RECT, so the structure can be passed ByRef to native calls.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential)>
        Public Structure RECT
            Public Left As Integer
            Public Top As Integer
            Public Right As Integer
            Public Bottom As Integer

            Public Sub New(ByVal left As Integer, ByVal top As Integer, ByVal right As Integer, ByVal bottom As Integer)
                Me.Left = left
                Me.Top = top
                Me.Right = right
                Me.Bottom = bottom
            End Sub

            Public ReadOnly Property Rect As Rectangle
                Get
                    ' FromLTRB turns the edges into a size: RECT(10, 20, 110, 70) gives a
                    ' Rectangle at (10, 20), 100 wide and 50 high.
                    Return Rectangle.FromLTRB(Left, Top, Right, Bottom)
                End Get
            End Property

            ''' <summary>
            ''' Moves each edge outward, so the size grows by twice the argument: RECT(10, 20, 110,
            ''' 70).Inflate(2, 3) becomes (8, 17, 112, 73), 104 by 56; negative values shrink it.
            ''' </summary>
            Public Sub Inflate(ByVal width As Integer, ByVal height As Integer)
                Left -= width
                Top -= height
                Right += width
                Bottom += height
            End Sub

            ''' <summary>
            ''' Rectangle.Right and Bottom are X + Width and Y + Height, so converting to RECT and
            ''' back through Rect keeps the same rectangle.
            ''' </summary>
            Public Shared Function FromRectangle(ByVal r As Rectangle) As RECT
                Return New RECT(r.Left, r.Top, r.Right, r.Bottom)
            End Function
        End Structure

        <StructLayout(LayoutKind.Sequential)>
        Public Structure WINDOWPOS
            Public hwnd As IntPtr
            Public hwndInsertAfter As IntPtr
            Public x As Integer
            Public y As Integer
            Public cx As Integer
            Public cy As Integer
            Public flags As Integer
        End Structure

        ''' <summary>
        ''' Field order must match the native layout: three RECTs, then the pointer to a WINDOWPOS;
        ''' on WM_NCCALCSIZE the first rectangle comes in as the proposed window rectangle and is
        ''' returned as the client rectangle.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential)>
        Public Structure NCCALCSIZE_PARAMS
            Public rectProposed As RECT
            Public rectBeforeMove As RECT
            Public rectClientBeforeMove As RECT
            Public lpPos As IntPtr
        End Structure

        ''' <summary>
        ''' DllGetVersion expects cbSize to hold the size of this structure before the call.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential)>
        Public Structure DLLVersionInfo
            Public cbSize As Integer
            Public dwMajorVersion As Integer
            Public dwMinorVersion As Integer
            Public dwBuildNumber As Integer
            Public dwPlatformID As Integer
        End Structure

        Public Enum TBPFLAG As Integer
            TBPF_NOPROGRESS = 0
            TBPF_INDETERMINATE = 1
            TBPF_NORMAL = 2
            TBPF_ERROR = 4
            TBPF_PAUSED = 8
        End Enum

        ''' <summary>Progress shown on the taskbar button of a window: state and value are kept per window.</summary>
        Public Class TaskbarListClass
            ''' <summary>
            ''' Both maps are keyed by window handle; a later call for the same handle overwrites
            ''' the entry, and this class never removes one.
            ''' </summary>
            Public ReadOnly Property State As New Dictionary(Of IntPtr, TBPFLAG)
            Public ReadOnly Property Value As New Dictionary(Of IntPtr, Tuple(Of ULong, ULong))

            Public Sub SetProgressState(ByVal hwnd As IntPtr, ByVal tbpFlags As TBPFLAG)
                State(hwnd) = tbpFlags
            End Sub

            Public Sub SetProgressValue(ByVal hwnd As IntPtr, ByVal ullCompleted As ULong, ByVal ullTotal As ULong)
                ' Completed and total are stored as given, with no check that completed stays at
                ' or below total.
                Value(hwnd) = Tuple.Create(ullCompleted, ullTotal)
            End Sub
        End Class

        <DllImport("kernel32.dll")>
        Public Shared Function GetUserDefaultUILanguage() As UShort
        End Function

        ''' <summary>Shows or hides a scroll bar of a window (005's login grid hides its horizontal one).</summary>
        <DllImport("user32.dll")>
        Public Shared Function ShowScrollBar(ByVal hWnd As IntPtr, ByVal wBar As Integer, <MarshalAs(UnmanagedType.Bool)> ByVal bShow As Boolean) As <MarshalAs(UnmanagedType.Bool)> Boolean
        End Function

        ''' <summary>
        ''' Passing IntPtr.Zero unlocks; Windows lets only one window be locked at a time.
        ''' </summary>
        <DllImport("user32.dll")>
        Public Shared Function LockWindowUpdate(ByVal hWndLock As IntPtr) As Boolean
        End Function

        <DllImport("uxtheme.dll", CharSet:=CharSet.Unicode)>
        Public Shared Function SetWindowTheme(ByVal hWnd As IntPtr, ByVal pszSubAppName As String, ByVal pszSubIdList As String) As Integer
        End Function

        ''' <summary>
        ''' The high bit of the result is set while the key is down, so a negative value means
        ''' pressed.
        ''' </summary>
        <DllImport("user32.dll")>
        Public Shared Function GetAsyncKeyState(ByVal vKey As Keys) As Short
        End Function

        ''' <summary>
        ''' StringBuilder overload, for messages that fill a text buffer; Unicode so the buffer is
        ''' read as UTF-16.
        ''' </summary>
        <DllImport("user32.dll", CharSet:=CharSet.Unicode)>
        Public Shared Function SendMessage(ByVal hWnd As HandleRef, ByVal msg As UInteger, ByVal wParam As IntPtr, ByVal lParam As System.Text.StringBuilder) As IntPtr
        End Function

        <DllImport("user32.dll")>
        Public Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As UInteger, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
        End Function

        ''' <summary>
        ''' The device context covers the whole window, frame included; every one obtained must be
        ''' handed back through ReleaseDC.
        ''' </summary>
        <DllImport("user32.dll")>
        Public Shared Function GetWindowDC(ByVal hWnd As IntPtr) As IntPtr
        End Function

        <DllImport("user32.dll")>
        Public Shared Function ReleaseDC(ByVal hWnd As IntPtr, ByVal hDC As IntPtr) As Integer
        End Function

        <DllImport("user32.dll")>
        Public Shared Function GetWindowRect(ByVal hWnd As IntPtr, ByRef lpRect As RECT) As Boolean
        End Function

        ''' <summary>
        ''' Used to cut an area, such as the client area, out of the clipping region before the
        ''' frame is painted.
        ''' </summary>
        <DllImport("gdi32.dll")>
        Public Shared Function ExcludeClipRect(ByVal hdc As IntPtr, ByVal nLeftRect As Integer, ByVal nTopRect As Integer, ByVal nRightRect As Integer, ByVal nBottomRect As Integer) As Integer
        End Function

        ''' <summary>
        ''' Returns IntPtr.Zero when no theme data is available; each handle is released with
        ''' CloseThemeData.
        ''' </summary>
        <DllImport("uxtheme.dll", CharSet:=CharSet.Unicode)>
        Public Shared Function OpenThemeData(ByVal hWnd As IntPtr, ByVal classList As String) As IntPtr
        End Function

        <DllImport("uxtheme.dll")>
        Public Shared Function CloseThemeData(ByVal hTheme As IntPtr) As Integer
        End Function

        <DllImport("uxtheme.dll")>
        Public Shared Function GetThemeBackgroundContentRect(ByVal hTheme As IntPtr, ByVal hdc As IntPtr, ByVal iPartId As Integer, ByVal iStateId As Integer, ByRef pBoundingRect As RECT, ByRef pContentRect As RECT) As Integer
        End Function

        <DllImport("uxtheme.dll")>
        Public Shared Function IsThemeBackgroundPartiallyTransparent(ByVal hTheme As IntPtr, ByVal iPartId As Integer, ByVal iStateId As Integer) As Integer
        End Function

        <DllImport("uxtheme.dll")>
        Public Shared Function DrawThemeParentBackground(ByVal hWnd As IntPtr, ByVal hdc As IntPtr, ByRef prc As RECT) As Integer
        End Function

        ''' <summary>
        ''' pClipRect is an IntPtr so that IntPtr.Zero can be passed for no clipping.
        ''' </summary>
        <DllImport("uxtheme.dll")>
        Public Shared Function DrawThemeBackground(ByVal hTheme As IntPtr, ByVal hdc As IntPtr, ByVal iPartId As Integer, ByVal iStateId As Integer, ByRef pRect As RECT, ByVal pClipRect As IntPtr) As Integer
        End Function

        <DllImport("comctl32.dll")>
        Public Shared Function DllGetVersion(ByRef pdvi As DLLVersionInfo) As Integer
        End Function

        ''' <summary>
        ''' IsThemeActive reports visual styles for the session; IsAppThemed also requires them to
        ''' apply to this application.
        ''' </summary>
        <DllImport("uxtheme.dll")>
        Public Shared Function IsThemeActive() As Boolean
        End Function

        <DllImport("uxtheme.dll")>
        Public Shared Function IsAppThemed() As Boolean
        End Function

    End Class

End Namespace
