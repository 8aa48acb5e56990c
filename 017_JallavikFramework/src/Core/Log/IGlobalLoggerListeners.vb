' The listener interfaces that clGlobalLogger serves and the forms, updaters and loggers implement.
Namespace Jallavik.Framework.Core.Log

    ''' <summary>Receives the notice that the log of an area was cleared.</summary>
    Public Interface ILogClearedReceiver
        ReadOnly Property LogClearedDelegate As EventHandler(Of EventArgs(Of String))
    End Interface

    ''' <summary>Receives only messages of this severity or higher.</summary>
    Public Interface IGlobalLoggerReceiver
        ReadOnly Property MinimalSeverity As enGlobalLoggerSeverity
    End Interface

    ''' <summary>Receives only messages of these areas (";"-separated; empty: all).</summary>
    Public Interface IGlobalLoggerChainReceiver
        ReadOnly Property TargetArea As String
    End Interface

    ''' <summary>Receives the extended log messages.</summary>
    Public Interface ILogEventTriggeredReceiver
        ReadOnly Property LogEventTriggeredDelegate As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs)
    End Interface

    ''' <summary>Receives the progress bar messages: push, update and pop.</summary>
    Public Interface IProgressBarLogReceiver
        ReadOnly Property PushEventProgressBarDelegate As ProgressBarLogEventTriggeredEventHandler(Of ProgressBarLogEventArgs)
        ReadOnly Property LogEventProgressBarDelegate As ProgressBarLogEventTriggeredEventHandler(Of ProgressBarLogEventArgs)
        ReadOnly Property PopEventProgressBarDelegate As EventHandler(Of CancelEventArgs(Of Guid))
    End Interface

    ''' <summary>What every logger listener tells clGlobalLogger: clear notice, severity and areas.</summary>
    Public Interface IGlobalLogger
        Inherits ILogClearedReceiver, IGlobalLoggerReceiver, IGlobalLoggerChainReceiver
    End Interface

    ''' <summary>Base of the listeners that clGlobalLogger.Subscribe takes.</summary>
    Public Interface IGlobalLoggerBaseListener
        Inherits IGlobalLogger
    End Interface

    ''' <summary>A listener that receives the messages as plain text.</summary>
    Public Interface IGlobalLoggerListener
        Inherits IGlobalLoggerBaseListener
        ReadOnly Property LogEventTriggeredDelegate As LogEventTriggeredEventHandler(Of EventArgs(Of String))
    End Interface

    ''' <summary>A listener that receives the messages with all their details.</summary>
    Public Interface IGlobalLoggerExtendedListener
        Inherits IGlobalLoggerBaseListener, ILogEventTriggeredReceiver
    End Interface

End Namespace
