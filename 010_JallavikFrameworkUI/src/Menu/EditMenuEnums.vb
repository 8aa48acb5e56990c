' Missing types of the first commit, written from their callers (clEditMenuManager and the windows
' that tell it their edit state). The values are those of the same enumerations inside the other
' version of clEditMenuManager (017's Jallavik.Framework.UI.clEditMenuManager, where they are private).
Namespace Menu

    ''' <summary>
    ''' The items of the Edit menu, by position; an item's Tag holds its index.
    ''' </summary>
    Public Enum enMenuIndex
        Undo = 0
        Redo = 1
        Divider1 = 2
        Cut = 3
        Copy = 4
        Paste = 5
        Divider2 = 6
        Delete = 7
        SelectAll = 8
        Divider3 = 9
        Properties = 10
    End Enum

    ''' <summary>
    ''' Which Edit commands are visible and enabled for the active window.
    ''' </summary>
    <Flags()>
    Public Enum enEditMenuState
        None = &H0
        UndoVisible = &H1
        RedoVisible = &H2
        UndoEnabled = &H4
        RedoEnabled = &H8
        CutEnabled = &H10
        CopyEnabled = &H20
        PasteEnabled = &H40
        SelectAllEnabled = &H80
        DeleteEnabled = &H100
        RenameEnabled = &H200
        PropertiesEnabled = &H400
    End Enum

End Namespace
