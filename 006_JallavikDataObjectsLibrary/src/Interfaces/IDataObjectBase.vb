Namespace Interfaces

    ''' <summary>
    ''' What every data object holds for its factory: its companions, the factory that made it and its table.
    ''' IDataObject inherits it through IDataObjectParent and IDataObjectLinked, so a data object may implement
    ''' these members under any of the names.
    ''' </summary>
    Public Interface IDataObjectBase

        ReadOnly Property Companions As List(Of IDataObjectCompanion)
        Property FactoryParent As DataObjectFactory
        Property Table As String

    End Interface

End Namespace
