Namespace Jallavik.Framework.Core.Time.Scheduler

    ''' <summary>
    ''' Delegate for event raised when a new row is passed to 
    ''' be used as target for the current task
    ''' </summary>
    Public Delegate Sub RowTaskEventHandler(Of TCancelEventArgs As CancelEventArgs(Of DataRow))(ByVal sender As clTaskScheduler, ByVal e As TCancelEventArgs)

End Namespace
