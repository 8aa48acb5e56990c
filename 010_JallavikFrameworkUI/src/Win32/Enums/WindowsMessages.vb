' The Win32 window messages that 005's floating document windows and 015's documents name, with their
' Win32 values.
Namespace Win32.Enums

    ''' <summary>Win32 window messages (WM_*).</summary>
    Public Enum WindowsMessages As Integer
        WM_NCLBUTTONDOWN = &HA1
        WM_NCLBUTTONUP = &HA2
        WM_NCLBUTTONDBLCLK = &HA3
        ' A document's tool window was closed (015's requirement documents clear their tool windows on it; the value of WM_CLOSE)
        WM_FORMCLOSED = &H10
    End Enum

End Namespace
