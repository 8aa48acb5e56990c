''' <summary>
''' Enumerativo che codifica lo stato di un'Operazione
''' del DatasetCommand
''' </summary>
Public Enum enDataObjectCommandState

    Ready = 0
    LoadingData = 1
    Executing = 2
    Finished = 3
    ''' <summary>
    ''' Aborted and Completed use 666 and 999, outside the step range 0 to 3.
    ''' </summary>
    Aborted = 666
    Completed = 999


End Enum
