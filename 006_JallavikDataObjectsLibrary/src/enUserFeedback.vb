''' <summary>
''' Enumerativo che codifica il comportamento da
''' seguire in caso di applicazione di una regola che
''' possa causare modifiche nel database o nella relazione
''' tra Antenne e Dati.
''' </summary>
Public Enum enUserFeedback
    ''' <summary>
    ''' AddNew is 0, so an unassigned enUserFeedback value means AddNew, not Skip.
    ''' </summary>
    AddNew = 0
    Overwrite = 1
    OverwriteIfNewer = 2
    CreateCopy = 3
    Skip = 4
    SkipSYS = 5
    Ignore = 6
End Enum
