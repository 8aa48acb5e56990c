' The docking names that the forms use under
' Jallavik.Framework.UI.DockingSuite.Docking, joined to DockPanelSuite 3.1.1 (WeifenLuo.WinFormsUI.Docking),
' the served package that does the docking.
Namespace DockingSuite.Docking

    ''' <summary>
    ''' A window hosted by the docking panel (DockPanelSuite's DockContent).
    ''' </summary>
    Public Class DockContent
        Inherits WeifenLuo.WinFormsUI.Docking.DockContent
    End Class

    ''' <summary>
    ''' Where a content is docked; the values are DockPanelSuite's.
    ''' </summary>
    Public Enum DockState
        Unknown = 0
        Float = 1
        DockTopAutoHide = 2
        DockLeftAutoHide = 3
        DockBottomAutoHide = 4
        DockRightAutoHide = 5
        Document = 6
        DockTop = 7
        DockLeft = 8
        DockBottom = 9
        DockRight = 10
        Hidden = 11
    End Enum

    ''' <summary>
    ''' The areas a content may dock to; the values are DockPanelSuite's.
    ''' </summary>
    <Flags()>
    Public Enum DockAreas
        Float = 1
        DockLeft = 2
        DockRight = 4
        DockTop = 8
        DockBottom = 16
        Document = 32
    End Enum

    ''' <summary>
    ''' Side of a pane a content is docked to; the values are DockPanelSuite's.
    ''' </summary>
    Public Enum DockAlignment
        Left = 0
        Right = 1
        Top = 2
        Bottom = 3
    End Enum

End Namespace
