' Contracts for explorer bar items: keyboard focus with mnemonic matching, drawing and measuring
' an icon, and mouse handling through hit testing, hover and pressed state, tooltip text and
' Click. HitTest also receives the width and whether a scrollbar is showing.
Namespace Jallavik.Framework.UI.ExplorerBar.Core

  Public Interface IExplorerBarFocusItem
    ReadOnly Property ShowFocus() As Boolean
    Property Focused() As Boolean
    Function ContainsMnemonic(ByVal charCode As Char) As Boolean
  End Interface

  Public Interface IExplorerBarItemWithIcon
    Function DrawIcon(ByVal drawItemParams As ExplorerBarDrawItemParams, ByVal itemRectangle As Rectangle) As Integer
    Function MeasureIcon(ByVal drawItemParams As ExplorerBarMeasureItemParams) As Size
  End Interface

  Public Interface IExplorerBarMouseItem
    Function HitTest(ByVal location As Point, ByVal width As Integer, ByVal scrollShowing As Boolean) As Boolean
    ReadOnly Property Clickable() As Boolean
    Property MouseOver() As Boolean
    Property MouseDown() As Boolean
    Property ToolTipText() As String
    Sub Click()
  End Interface

End Namespace
