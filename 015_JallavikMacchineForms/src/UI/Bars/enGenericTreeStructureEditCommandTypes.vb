' Used by barGenericTreeStructureEditToolStrip and the windows that
' register, enable and show its commands.
Namespace UI.Bars

    ''' <summary>
    ''' Kinds of the commands of a tree structure edit bar, combined as flags: the drop-down a command goes in (Add,
    ''' Tool), whether it edits the structure (Edit), and where it puts the node (Before, After, Top, Nest), or a
    ''' command of the window's own (Custom). A command registered as Add Or Tool shows in both drop-downs.
    ''' </summary>
    <Flags()>
    Public Enum enGenericTreeStructureEditCommandTypes As Integer
        None = 0
        Add = 1
        Tool = 2
        Edit = 4
        Before = 8
        After = 16
        Top = 32
        Nest = 64
        Custom = 128
    End Enum

End Namespace
