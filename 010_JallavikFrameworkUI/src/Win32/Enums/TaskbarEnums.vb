' The flags of the Windows taskbar interface ITaskbarList3, with
' the values Windows gives them.
Namespace Win32.Enums

    ''' <summary>
    ''' Progress state of a taskbar button.
    ''' </summary>
    Public Enum TBPFLAG As Integer
        TBPF_NOPROGRESS = 0
        TBPF_INDETERMINATE = 1
        TBPF_NORMAL = 2
        TBPF_ERROR = 4
        TBPF_PAUSED = 8
    End Enum

    ''' <summary>
    ''' How a tab of an MDI window is activated on the taskbar.
    ''' </summary>
    Public Enum TBATFLAG As Integer
        TBATF_USEMDITHUMBNAIL = 1
        TBATF_USEMDILIVEPREVIEW = 2
    End Enum

    ''' <summary>
    ''' Which members of a THUMBBUTTON are set.
    ''' </summary>
    <Flags()>
    Public Enum THUMBBUTTONMASK As Integer
        THB_BITMAP = 1
        THB_ICON = 2
        THB_TOOLTIP = 4
        THB_FLAGS = 8
    End Enum

    ''' <summary>
    ''' State of a thumbnail toolbar button.
    ''' </summary>
    <Flags()>
    Public Enum THUMBBUTTONFLAGS As Integer
        THBF_ENABLED = 0
        THBF_DISABLED = 1
        THBF_DISMISSONCLICK = 2
        THBF_NOBACKGROUND = 4
        THBF_HIDDEN = 8
        THBF_NONINTERACTIVE = 16
    End Enum

End Namespace
