Namespace Enums

    ''' <summary>
    ''' Values count up from AddNew = 0, so Skip is 4. Inserting a member renumbers every member
    ''' after it.
    ''' </summary>
    Public Enum enUserFeedback
        AddNew = 0
        Overwrite
        OverwriteIfNewer
        CreateCopy
        Skip
        SkipSYS 'do not show any message
        Ignore  'overwrite only if current DB is null for that field (that is, only when going from incomplete DB to complete DB)
    End Enum

End Namespace
