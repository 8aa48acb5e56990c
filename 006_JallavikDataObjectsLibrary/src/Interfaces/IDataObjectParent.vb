Namespace Interfaces

    ''' <summary>
    ''' A data object seen as the parent of the data objects it creates through its FactoryParent.
    ''' </summary>
    Public Interface IDataObjectParent
        Inherits IDataObjectBase

    End Interface

End Namespace
