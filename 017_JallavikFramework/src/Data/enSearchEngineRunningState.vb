Namespace Jallavik.Framework.Data

    ''' <summary>
    ''' Enumerates the internal state of a search engine
    ''' </summary>
    Public Enum enSearchEngineRunningState As Byte
        ''' <summary>
        ''' The status is not available (i.e.: opening text)
        ''' </summary>
        None = 0

        ''' <summary>
        ''' The search engine is running 
        ''' </summary>
        Running = 1

        ''' <summary>
        ''' The search engine is aborting
        ''' </summary>
        Aborting = 2

        ''' <summary>
        ''' The search engine has ended
        ''' </summary>
        Ended = 253

        ''' <summary>
        ''' The search engine has been quitted
        ''' by the user
        ''' </summary>
        Aborted = 254

        ''' <summary>
        ''' The search engine cannot proceed 
        ''' due to an internal error
        ''' </summary>
        EndedWithExceptions = 255
        ' Starting: the engine is set going and has not run yet
        Starting = 3
    End Enum

End Namespace
