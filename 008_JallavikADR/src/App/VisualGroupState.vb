' The range of an archive panel's VisibleState (DockPanelSuite's DockState) in which the panel is placed on the
' main window and may be activated, from the first placed state (Float) to the last docked one (DockRight); Unknown
' and Hidden lie outside.
Namespace App

    Public Enum VisualGroupState
        HiddenExplorer = WeifenLuo.WinFormsUI.Docking.DockState.Float
        ExpandedMenu = WeifenLuo.WinFormsUI.Docking.DockState.DockRight
    End Enum

End Namespace
