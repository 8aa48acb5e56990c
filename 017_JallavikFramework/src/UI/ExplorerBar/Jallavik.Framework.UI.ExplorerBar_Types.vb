' Click delegates with their own argument types, and enums for drawing style, item kind, bar mode,
' collapsed or expanded state, and watermark alignment and mode. Every enum value is numbered
' explicitly, so integers cast to or stored from these enums keep their meaning if members are
' reordered.
Namespace Jallavik.Framework.UI.ExplorerBar

  Public Delegate Sub ExplorerBarClickBaseEventHandler(ByVal sender As Object, ByVal args As ExplorerBarClickBaseEventArgs)
  Public Delegate Sub ExplorerBarClickEventHandler(ByVal sender As Object, ByVal args As ExplorerBarClickEventArgs)
  Public Delegate Sub ExplorerBarItemClickEventHandler(ByVal sender As Object, ByVal args As ExplorerBarItemClickEventArgs)

  Public Enum ExplorerBarDrawingStyle
    System = 0
    XP = 1
    Classic = 2
    Custom = 3
  End Enum

  Public Enum ExplorerBarItemType
    Link = 0
    Text = 1
    Image = 2
    ControlPlaceHolder = 3
  End Enum

  Public Enum ExplorerBarMode
    [Default] = 0
    Search = 1
  End Enum

  Public Enum ExplorerBarState
    Collapsed = 0
    Expanded = 1
  End Enum

  Public Enum ExplorerBarWatermarkAlignment
    Near = 0
    Center = 1
    Far = 2
  End Enum

  Public Enum ExplorerBarWatermarkMode
    Colourise = 0
    Direct = 1
  End Enum

End Namespace
