' Stages of an import or export run, as held in ICommandTransfer.OperationState.
Namespace Enums

    Public Enum enImpExpOperationState

        SubNew = 0
        ProcessingFile
        CheckFile
        ProcessingData
        UpdatingDatabase
        Aborted = 666
        Completed = 999

    End Enum

End Namespace
