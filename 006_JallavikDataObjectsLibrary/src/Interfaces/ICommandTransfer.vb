Namespace Interfaces
    ''' <summary>
    ''' State shared by importer and exporter: the current stage, the external dataset and the file
    ''' name.
    ''' </summary>
    Public Interface ICommandTransfer

        Property OperationState() As Enums.enImpExpOperationState

        Property dsExternal() As DataSet

        Property FileName() As String

    End Interface
End Namespace
