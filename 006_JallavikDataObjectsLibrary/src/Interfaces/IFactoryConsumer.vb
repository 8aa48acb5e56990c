' Read-only settings that a consumer exposes: configuration and data path strings, a table name
' and the DataSet behind it.
Namespace Interfaces

    Public Interface IFactoryConsumer

        ReadOnly Property FactoryConfiguration() As String
        ReadOnly Property DataMemberTable() As String
        ReadOnly Property FactoryDataPath() As String
        ReadOnly Property ConsumerDataSource() As DataSet

    End Interface

End Namespace
