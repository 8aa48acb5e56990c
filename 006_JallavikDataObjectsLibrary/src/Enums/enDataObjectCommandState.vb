Namespace Enums

    Public Enum enDataObjectCommandState
        Ready
        LoadingData
        Executing
        Finished
        ' states shown by the delete progress window of 015
        Fetching
        Updating
        Deleting
        Canceled
        Succeeded
        ''' <summary>
        ''' Aborted and Completed keep the fixed values 666 and 999, apart from the states 0 to 3.
        ''' </summary>
        Aborted = 666
        Completed = 999
    End Enum

End Namespace
