Namespace Jallavik.Framework.UI.Icons

    ''' <summary>
    ''' Icon edge in pixels: the numeric value is the size itself (absIconManager builds resource
    ''' names from CUShort of it, e.g. "s16").
    ''' </summary>
    Public Enum enIconSize As UShort
        Size16x16 = 16
        Size24x24 = 24
        Size32x32 = 32
        Size48x48 = 48
        Size64x64 = 64
        Size128x128 = 128
        Size256x256 = 256
    End Enum

    ''' <summary>
    ''' Which image of an icon row CreateImageList takes: the plain icon, the icon for the row's
    ''' state, the overlay only or the state image only.
    ''' </summary>
    Public Enum enIconState As Byte
        IconOnly = 0
        IconStateOver = 1
        OverlayOnly = 2
        StateOnly = 3
    End Enum

End Namespace
