' Contracts for the docking system. IDockContent gives content its DockContentHandler and
' activation callbacks. IDockDragSource lets a dragged item report its drag rectangle from the
' mouse point, check whether a dock state or pane is acceptable, and then float at given bounds or
' dock. INestedPanesContainer exposes its nested panes, the visible subset, dock state, displaying
' rectangle and float flag. ISplitterDragSource reports its orientation and drag limits and has
' BeginDrag, MoveSplitter and EndDrag for a splitter drag.
Namespace Jallavik.Framework.UI.Docking

  Public Interface IDockContent
    ReadOnly Property DockHandler() As DockContentHandler
    Sub OnActivated(ByVal e As System.EventArgs)
    Sub OnDeactivate(ByVal e As System.EventArgs)
  End Interface

  Friend Interface IDockDragSource
    Inherits IDragSource

    Function BeginDrag(ByVal ptMouse As Point) As Rectangle
    Function IsDockStateValid(ByVal dockState As DockState) As Boolean
    Function CanDockTo(ByVal pane As DockPane) As Boolean
    Sub FloatAt(ByVal floatWindowBounds As Rectangle)
    ''' <summary>
    ''' Docks into an existing pane at contentIndex; the overload below docks against a whole panel
    ''' with a DockStyle.
    ''' </summary>
    Sub DockTo(ByVal pane As DockPane, ByVal dockStyle As DockStyle, ByVal contentIndex As Integer)
    Sub DockTo(ByVal panel As DockPanel, ByVal dockStyle As DockStyle)
  End Interface

  Friend Interface IDragSource
    ReadOnly Property DragControl() As Control
  End Interface

  Public Interface INestedPanesContainer
    ReadOnly Property DockState() As DockState
    ReadOnly Property DisplayingRectangle() As Rectangle
    ReadOnly Property NestedPanes() As NestedPaneCollection
    ReadOnly Property VisibleNestedPanes() As VisibleNestedPaneCollection
    ReadOnly Property IsFloat() As Boolean
  End Interface

  Friend Interface ISplitterDragSource
    Inherits IDragSource

    Sub BeginDrag(ByVal rectSplitter As Rectangle)
    Sub EndDrag()
    ReadOnly Property IsVertical() As Boolean
    ReadOnly Property DragLimitBounds() As Rectangle
    Sub MoveSplitter(ByVal offset As Integer)
  End Interface

End Namespace
