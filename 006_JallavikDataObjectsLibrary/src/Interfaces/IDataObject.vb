Namespace Interfaces

    ''' <summary>
    ''' Non-generic base, so that delegates and events can take any data object whatever its dataset
    ''' type.
    ''' </summary>
    Public Interface IDataObject

        ReadOnly Property Companions As List(Of IDataObjectCompanion)
        Property FactoryParent As DataObjectFactory
        Property Table As String

    End Interface

End Namespace
