Namespace Interfaces

    ''' <summary>
    ''' Non-generic base, so that delegates and events can take any data object whatever its dataset
    ''' type.
    ''' Companions, FactoryParent and Table stand in IDataObjectBase, which it inherits.
    ''' </summary>
    Public Interface IDataObject
        Inherits IDataObjectParent, IDataObjectLinked

    End Interface

End Namespace
