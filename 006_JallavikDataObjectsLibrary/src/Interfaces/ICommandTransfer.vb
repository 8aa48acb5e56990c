Namespace Interfaces
    ''' <summary>
    ''' State shared by importer and exporter: the current stage, the external dataset and the file
    ''' name.
    ''' </summary>
    Public Interface ICommandTransfer

        Property OperationState() As Enums.enImpExpOperationState

        Property dsExternal() As DataSet

        Property FileName() As String

        ''' <summary>Raised when OperationState changes: the program's progress bars follow it.</summary>
        Event OperationStateChanged As EventHandler(Of EventArgs)

    End Interface
End Namespace
