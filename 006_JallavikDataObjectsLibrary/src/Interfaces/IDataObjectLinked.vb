Namespace Interfaces

    ''' <summary>
    ''' A data object seen as linked to its companions and to its factory.
    ''' </summary>
    Public Interface IDataObjectLinked
        Inherits IDataObjectBase

    End Interface

End Namespace
