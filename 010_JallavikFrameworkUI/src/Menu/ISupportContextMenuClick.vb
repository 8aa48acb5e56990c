Namespace Menu

    ''' <summary>
    ''' Handler of a menu or toolbar command; setting Cancel reports that the command failed.
    ''' </summary>
    Public Delegate Sub ExecuteUICommandCancelEventHandler(Of T As EventArgs)(ByVal sender As Object, ByVal e As T)

    ''' <summary>
    ''' A window whose menu and toolbar commands are raised by name.
    ''' </summary>
    Public Interface ISupportContextMenuClick

        ''' <summary>
        ''' Raised for each command (e.Name is the item's name, e.Value its value).
        ''' </summary>
        Event ExecuteUICommand As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs)

        ''' <summary>
        ''' Raises ExecuteUICommand.
        ''' </summary>
        ''' <returns>True when a handler ran the command without cancelling it.</returns>
        Function OnExecuteUICommand(ByVal sender As Object, ByVal sName As String, ByVal objValue As Object) As Boolean

    End Interface

    ''' <summary>
    ''' A window that also raises the opening of its drop-down menus.
    ''' </summary>
    Public Interface ISupportContextMenuClickAndOpening
        Inherits ISupportContextMenuClick

        ''' <summary>
        ''' Raised when a drop-down menu opens, so its items can be enabled.
        ''' </summary>
        Event DropDownOpeningUICommand As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs)

        ''' <summary>
        ''' Raises DropDownOpeningUICommand.
        ''' </summary>
        Function OnDropDownOpeningUICommand(ByVal sender As Object, ByVal sName As String, ByVal objValue As Object) As Boolean

    End Interface

End Namespace
