Namespace Enums

    ''' <summary>
    ''' Which rows a data object's filter looks at; compared with the DataViewRowState of a filter. Both (0, no
    ''' state asked) leaves Select its default rows.
    ''' </summary>
    Public Enum enDataObjectState
        Both = 0
    End Enum

End Namespace
