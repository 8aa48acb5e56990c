Namespace Data

    ''' <summary>
    ''' A window or control whose controls clVerySimpleBinder binds to a BindingSource.
    ''' </summary>
    Public Interface IVerySimpleBinderSource

        ''' <summary>
        ''' The binder of the controls.
        ''' </summary>
        Property Binder() As clVerySimpleBinder

        ''' <summary>
        ''' The source the controls are bound to.
        ''' </summary>
        ReadOnly Property Source() As BindingSource

    End Interface

End Namespace
