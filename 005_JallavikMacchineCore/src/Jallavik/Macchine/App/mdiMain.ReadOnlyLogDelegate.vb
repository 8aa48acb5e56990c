' Gives outside code read-only access to the main form's stored delegate for extended log events,
' as part of a form that also implements update, check, global-logger and scheduled-task
' interfaces.
Imports Jallavik.Macchine.Core
Namespace Global.Jallavik.Macchine.App
Partial Public Class mdiMain
    Inherits System.Windows.Forms.Form
    Implements Jallavik.Framework.AutoUpdater.Core.IAutoUpdaterBaseListener
    Implements Jallavik.Framework.Nduja.Core.Interfaces.IAsyncNdujaCheckSupport
    Implements Jallavik.Framework.Core.Log.IGlobalLoggerExtendedListener
    Implements Jallavik.Framework.Core.Time.Scheduler.Interfaces.ITaskTarget

    ''' <summary>
    ''' Callers can only read this delegate; the property has no setter.
    ''' </summary>
    Public ReadOnly Property LogEventTriggeredDelegate As Jallavik.Framework.Core.Log.ExtendedLogEventTriggeredEventHandler(Of Jallavik.Framework.Core.Log.ExtendedLogEventArgs)
        Get
            ' Hands back the field's current delegate reference directly, without creating a new
            ' one.
            Return deleLogEventTriggeredDelegate
        End Get
    End Property

End Class
End Namespace
