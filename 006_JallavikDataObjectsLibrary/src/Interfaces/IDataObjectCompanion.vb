' Companion contract that supplies, for a given command, the handlers to run before and after
' Fill, Update and Execute, plus a Byte order looked up by delegate name.
Imports Jallavik.DataObjects.Library.Events

Namespace Interfaces

    Public Interface IDataObjectCompanion

        ''' <summary>
        ''' Because this is the Default property, indexing a companion by a command yields its
        ''' before-fill handler without naming the property.
        ''' </summary>
        Default ReadOnly Property BeforeFillDelegate(command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs)
        ReadOnly Property BeforeUpdateDelegate(command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs)
        ReadOnly Property BeforeExecuteDelegate(command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs)
        ReadOnly Property AfterFillDelegate(command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs)
        ReadOnly Property AfterUpdateDelegate(command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs)
        ReadOnly Property AfterExecuteDelegate(command As DataObjectCommand) As DataObjectEventHandler(Of DataObjectEventArgs)

        ReadOnly Property Order(sDelegateName As String) As Byte

    End Interface

End Namespace
