Namespace Jallavik.Framework.Core.Time.Scheduler

    ''' <summary>
    ''' Enumerates the verbosity of a task
    ''' </summary>
    Public Enum enTaskVerbosity As Byte
        ''' <summary>
        ''' The task won't feedback
        ''' </summary>
        None = 0

        ''' <summary>
        ''' The task will feedback on a console
        ''' </summary>
        Console = 1

        ''' <summary>
        ''' The task will feedback on a window
        ''' </summary>
        Window = 2
        ' 005: a task that reports in the status bar
        Status = 4
    End Enum

End Namespace
