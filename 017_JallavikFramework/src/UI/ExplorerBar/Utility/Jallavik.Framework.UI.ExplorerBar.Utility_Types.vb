' Friend enum of bitmap slots numbered 0 to 9 for group heads and collapse or expand buttons in
' normal, special and mouse-over variants, plus a scroll event delegate and a scrollbar
' orientation enum.
Namespace Jallavik.Framework.UI.ExplorerBar.Utility

  Friend Enum BarBitmapType
    EBP_NORMALGROUPCOLLAPSE = 0
    EBP_NORMALGROUPCOLLAPSE_MOUSEOVER = 1
    EBP_NORMALGROUPEXPAND = 2
    EBP_NORMALGROUPEXPAND_MOUSEOVER = 3
    EBP_SPECIALGROUPCOLLAPSE = 4
    EBP_SPECIALGROUPCOLLAPSE_MOUSEOVER = 5
    EBP_SPECIALGROUPEXPAND = 6
    EBP_SPECIALGROUPEXPAND_MOUSEOVER = 7
    EBP_SPECIALGROUPHEAD = 8
    EBP_NORMALGROUPHEAD = 9
  End Enum

  Public Delegate Sub ControllableScrollEventHandler(ByVal sender As Object, ByVal e As ControllableScrollEventArgs)

  Public Enum ScrollBarOrientation
    Horizontal = 0
    Vertical = 1
  End Enum

End Namespace
