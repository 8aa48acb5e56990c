Imports Jallavik.Framework.Core.Time.Scheduler


Namespace Jallavik.Framework.Core.Time.Scheduler.Interfaces

    ''' <summary>
    ''' This interface shall be implemented to 
    ''' pass default parameters to tasks targetted to 
    ''' this object
    ''' </summary>
    Public Interface ITaskTarget

#Region " PROPERTIES "

        ''' <summary>
        ''' Handle called when the target is inited
        ''' </summary>
        ReadOnly Property TaskInitDelegate As TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper))

        ''' <summary>
        ''' Handle called when the target needs to execute 
        ''' the task
        ''' </summary>
        ReadOnly Property TaskExecuteDelegate As TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper))

        ''' <summary>
        ''' Handle called when the target has done with the 
        ''' task
        ''' </summary>
        ReadOnly Property TaskTerminateDelegate As TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper))

#End Region

    End Interface

End Namespace
