' Contract for exporters built on ICommandTransfer. The SaveFile overloads take no argument, a
' file name, a DataSet, both of these, or a single DataRow, and it also holds a flag for
' suspending writes and named settings.
Namespace Interfaces

    Public Interface ICommandExporter
        Inherits ICommandTransfer

#Region "public properties"

        Property SuspendWriting() As Boolean
        ReadOnly Property OneByOne As Boolean
        ''' <summary>
        ''' Export settings by name; "*" gives the names joined by ",".
        ''' </summary>
        Property ExportConfig(sKey As String) As String

#End Region

#Region "public functions"

#Region "save file"

        Function SaveFile() As Boolean

        Function SaveFile(ByVal sDestinationFileName As String) As Boolean

        ''' <summary>
        ''' ByRef lets an implementation hand a different DataSet back through the caller's
        ''' variable.
        ''' </summary>
        Function SaveFile(ByVal sDestinationFileName As String, ByRef dsDestination As DataSet) As Boolean

        Function SaveFile(ByRef dsDestination As DataSet) As Boolean

        Function SaveFile(ByRef rowDestination As DataRow) As Boolean

#End Region

#End Region

    End Interface

End Namespace
