Namespace Jallavik.Framework.UI.Menu

    ''' <summary>
    ''' A control that serves the Edit menu itself (clEditMenuManager asks it what is enabled and
    ''' hands it the command).
    ''' </summary>
    Public Interface ISupportsEdit
        ReadOnly Property UndoVisible As Boolean
        ReadOnly Property CanUndo As Boolean
        ReadOnly Property RedoVisible As Boolean
        ReadOnly Property CanRedo As Boolean
        ReadOnly Property CanCut As Boolean
        ReadOnly Property CanCopy As Boolean
        ReadOnly Property CanPaste As Boolean
        ReadOnly Property CanSelectAll As Boolean
        ReadOnly Property CanDelete As Boolean
        ReadOnly Property CanShowProperties As Boolean
        Sub Undo()
        Sub Redo()
        Sub Cut()
        Sub Copy()
        Sub Paste()
        Sub SelectAll()
        Sub Delete()
        Sub ShowProperties()
    End Interface

End Namespace
