' Enums for the outcome of a file version check, stored as a Byte, and for the stages of a clone
' operation.
Namespace Enums

    Public Enum enCheckFileVersion As Byte
        SameVersion = 0
        PreviousVersion
        NextVersion
        Unknown = 254
        NotCompatibleVersion = 255
    End Enum


    Public Enum enCloneOperationState

        Ready = 0
        LoadingDB
        ProcessingData
        SavingDB
        Aborted = 666
        Completed = 999

    End Enum

End Namespace
