''' <summary>
''' Enumerativo che codifica lo stato dell'Operazione
''' del processo di Importazione/Esportazione. Viene
''' convertito in stringa e attribuito al campo Status
''' dell'eventuale ExecutionLog.
''' </summary>
Public Enum enImpExpOperationState

    ''' <summary>
    ''' Status holds the member name, not its number, so renaming a member changes logged
    ''' values.
    ''' </summary>
    SubNew = 0
    ProcessingFile = 1
    CheckFile = 2
    ProcessingData = 3
    UpdatingDatabase = 4
    Aborted = 666
    Completed = 999

End Enum
