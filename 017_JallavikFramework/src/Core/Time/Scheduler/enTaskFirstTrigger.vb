Namespace Jallavik.Framework.Core.Time.Scheduler

    ''' <summary>
    ''' Enumerates the options for first trigger of a task
    ''' </summary>
    <Flags()> Public Enum enTaskFirstTrigger As Byte
        ''' <summary>
        ''' No action will be performed
        ''' </summary>
        None = 0

        ''' <summary>
        ''' The task will be launced when application starts 
        ''' </summary>
        AtEveryOccurences = 1

        ''' <summary>
        ''' The task will be launced when the task scheduler has nothing
        ''' to perform
        ''' </summary>
        WhenIdle = 2

        ''' <summary>
        ''' The task will be launced when application starts 
        ''' </summary>
        ApplicationLaunch = 4

        ''' <summary>
        ''' The task will be launced when a specified datetime is reached
        ''' </summary>
        SpecifiedDateTime = 8

        ''' <summary>
        ''' The task will be launced at specified time interval 
        ''' </summary>
        SpecifiedTimeInterval = 16

        ''' <summary>
        ''' The task will be launched when the specified event
        ''' occurs in the current application
        ''' </summary>
        ApplicationEvent = 32

        ''' <summary>
        ''' The task will be launced 
        ''' </summary>
        ExecuteUICommand = 64

        ''' <summary>
        ''' The task will be launced when the application is closing
        ''' </summary>
        ApplicationExit = 128
    End Enum

End Namespace
