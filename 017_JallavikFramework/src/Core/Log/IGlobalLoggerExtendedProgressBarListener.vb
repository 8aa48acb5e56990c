Imports Jallavik.Framework.Core.Log


Namespace Jallavik.Framework.Core.Log

    ''' <summary>
    ''' Extended listener interface dedicated to display
    ''' a progress bar
    ''' </summary>
    Public Interface IGlobalLoggerExtendedProgressBarListener
        Inherits IGlobalLoggerExtendedListener

#Region " PROPERTIES "

        ''' <summary>
        ''' Notifies that a new message was pushed into the stack
        ''' </summary>
        ReadOnly Property PushEventProgressBarDelegate As ProgressBarLogEventTriggeredEventHandler(Of ProgressBarLogEventArgs)

        ''' <summary>
        ''' Notifies that a new message was added to the stack
        ''' </summary>
        ReadOnly Property LogEventProgressBarDelegate As ProgressBarLogEventTriggeredEventHandler(Of ProgressBarLogEventArgs)

        ''' <summary>
        ''' Notifies that a message has been detached from the stack
        ''' asking the listener if the pop operation should continue 
        ''' and be effectively performed
        ''' </summary>
        ReadOnly Property PopEventProgressBarDelegate As EventHandler(Of CancelEventArgs(Of Guid))


#End Region

    End Interface

End Namespace
