Namespace FormManager.Interfaces

    ''' <summary>
    ''' A window that the FormManager opens with arguments of type T.
    ''' </summary>
    Public Interface IFormManagerSupport(Of T As Events.OpenFormEventArgs)

        ''' <summary>
        ''' The arguments the window was opened with.
        ''' </summary>
        Property Parameters() As T

        ''' <summary>
        ''' Brings an open window to the object of new arguments.
        ''' </summary>
        ''' <returns>True when the window took the arguments.</returns>
        Function ActivateWithParameters(ByVal args As T) As Boolean

    End Interface

    ''' <summary>
    ''' A tool window that the FormManager opens for another window (its master) and that works on
    ''' that window's items.
    ''' </summary>
    Public Interface IFormManagerToolSupport(Of T As Events.OpenFormEventArgs)

        ''' <summary>
        ''' The arguments the tool was opened with.
        ''' </summary>
        Property Parameters() As T

        ''' <summary>
        ''' Binds the tool to a new master window.
        ''' </summary>
        ''' <returns>True when the tool is bound and can be shown.</returns>
        Function AddHandlerToNewMasterForm(ByVal frmNewCurrentMaster As Form, ByVal args As T) As Boolean

        ''' <summary>
        ''' Unbinds the tool from its master window.
        ''' </summary>
        Function RemoveHandlerFromReferenceForm() As Boolean

        ''' <summary>
        ''' Shows one item of the master window in the tool.
        ''' </summary>
        Function ShowItem(ByVal objItem As Object) As Boolean

    End Interface

End Namespace
