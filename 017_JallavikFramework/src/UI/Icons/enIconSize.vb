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

        ' The names the parts' windows and icon managers give the same sizes
        Bit48 = Size48x48
        Button32x32 = Size32x32
        Grande = Size32x32
        Heigth256 = Size256x256
        I32x32 = Size32x32
        ICON16 = Size16x16
        ICON32 = Size32x32
        ISize16 = Size16x16
        Icon24 = Size24x24
        Icon48 = Size48x48
        Icon64 = Size64x64
        IconX16 = Size16x16
        IconX32 = Size32x32
        Icon_16x16 = Size16x16
        Icons16 = Size16x16
        Image16 = Size16x16
        Image32 = Size32x32
        Large = Size32x32
        Large32x32 = Size32x32
        Large48 = Size48x48
        LargeIcon = Size32x32
        M64 = Size64x64
        Medium = Size24x24
        MediumIcon = Size24x24
        MicroBig = Size16x16
        Native24 = Size24x24
        Pics24 = Size24x24
        Pics48 = Size48x48
        Pixel16x16 = Size16x16
        S32 = Size32x32
        Size16 = Size16x16
        Size24 = Size24x24
        Size32 = Size32x32
        Size48 = Size48x48
        Size64 = Size64x64
        Small = Size16x16
        Small16 = Size16x16
        Small16x16 = Size16x16
        Small24 = Size24x24
        SmallIcon = Size16x16
        Twins = Size16x16
        Variant64 = Size64x64
        Width256 = Size256x256
        Width32Xp24 = Size32x32
        XS24 = Size24x24
        _16 = Size16x16
        _24 = Size24x24
        _24x24 = Size24x24
        _32 = Size32x32
        _48x48 = Size48x48
        _64 = Size64x64
        e16 = Size16x16
        i16x16 = Size16x16
        i24x24 = Size24x24
        i256 = Size256x256
        i32 = Size32x32
        i64x64 = Size64x64
        icoSmall16 = Size16x16
        sizLarge = Size32x32
        sizSmall = Size16x16
        x16 = Size16x16
        x24 = Size24x24
        x32 = Size32x32
        x48 = Size48x48
        x64 = Size64x64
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
        ' Other names 005 uses
        Base = IconOnly
        Normale = IconOnly
        Forbidden = IconStateOver
        Up = StateOnly
        ' Other names 015 uses
        Normal = IconOnly
        eNormal = IconOnly
        Enabled = IconOnly
        Tiny = IconOnly
        Active = IconStateOver
        eHover = IconStateOver
        Warning = IconStateOver
    End Enum

End Namespace
