Imports Jallavik.Framework

Namespace Menu

    ''' <summary>
    ''' A control that serves the Edit menu and is told the menu's state before it is shown, so it
    ''' can change it.
    ''' </summary>
    Public Interface ISupportsEditExtended
        Inherits ISupportsEdit

        ''' <summary>
        ''' Raised with the state the Edit menu is about to show.
        ''' </summary>
        Event GettingISupportsEditState As EventHandler(Of EventArgs(Of enEditMenuState))

        ''' <summary>
        ''' Raises GettingISupportsEditState.
        ''' </summary>
        Sub OnGettingISupportsEditState(ByVal sender As ISupportsEdit, ByVal state As enEditMenuState)
    End Interface

End Namespace
