Namespace Jallavik.Framework.Core.Time.Scheduler

    ''' <summary>
    ''' Delegate for event raised when a task is passed 
    ''' to its target
    ''' </summary>
    Public Delegate Sub TaskEventHandler(Of TCancelEventArgs As CancelEventArgs(Of clTaskWrapper))(ByVal sender As clTaskScheduler, ByVal e As TCancelEventArgs)

End Namespace
