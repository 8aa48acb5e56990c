Namespace Jallavik.Framework.Core.Time.Scheduler

    ''' <summary>
    ''' Enumerates the scope of a task
    ''' </summary>
    <Flags()> Public Enum enTaskScope As Byte
        ''' <summary>
        ''' Nothing to be performed
        ''' </summary>
        None = 0

        ''' <summary>
        ''' Tasks running for a computer
        ''' </summary>
        Computer = 1

        ''' <summary>
        ''' Tasks running for a single user
        ''' </summary>
        User = 2

        ''' <summary>
        ''' Tasks running for a remote server
        ''' </summary>
        Server = 4

        ''' <summary>
        ''' Tasks running for every entity
        ''' </summary>
        [Global] = 255

        ' The name 008's task targets use: every scope of the program
        AllApplication = [Global]
        ' 005's scopes: FIT, the program's own tasks; Temporary, tasks of this session only
        FIT = 8
        Temporary = 16
    End Enum

End Namespace
