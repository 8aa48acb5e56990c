' The enumerations of clEditMenuManager and of the windows that tell it their edit state. The values are
' those of the same enumerations inside the other version of clEditMenuManager (017's
' Jallavik.Framework.UI.clEditMenuManager, where they are private).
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
        ' The areas of ADR's main window that its log messages name ("Indicate.Edit", "Indicate.Tools" ...)
        Edit = 11
        EditPopup = 12
        FileNew = 13
        Tools = 14
        ' The names ADR's document manager gives its clipboard formats ("<code>.<object>.CopySelect")
        CopySelect = 15
        CutSelect = 16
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
        ' The edit operations a node of 005's trees supports (SupportedEditOperations; NodeMacchina
        ' gives 1840 = Cut, Copy, Delete, Rename and Properties): the menu's bits above, and bits of their own
        ' for the operations the menu has no item for
        EditItem = &H800
        CanInsert = &H1000
        CanOpen = &H2000
        CanReadonly = &H4000
        CanDisabled = &H8000
        ModificaAllegati = &H10000
        TabellaOperazioni = &H20000
        EliminaSelezione = &H40000
        CanBloccaBlindato = &H80000
        CanSbloccaBlindato = &H100000
        CanCreaArticolato = &H200000
        CanGestisciArticolato = &H400000
        ManageParameters = &H800000
        Tag = &H1000000
        Untag = &H2000000
        ' The operations ADR's archive nodes name: the clipboard operations together, and bits of their own
        ' for harvesting a node, editing a document's revision and adding a file (BLOB) to a folder
        ClipOperations = CutEnabled Or CopyEnabled Or PasteEnabled
        Havest = &H4000000
        EditDocRev = &H8000000
        CanAddFraBLOB = &H10000000
        All = -1
    End Enum

End Namespace
