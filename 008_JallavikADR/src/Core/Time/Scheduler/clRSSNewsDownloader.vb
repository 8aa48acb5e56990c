' Downloads the news RSS feed on a schedule and publishes the results through
' BaseApp.Current.GlobalObject, under keys that start with the task name. The scheduler drives the
' class through three delegates exposed by ITaskTarget. The init delegate is always available and
' fetches the channel header. Only a successful init arms the execute delegate, which fetches the
' items. Only an execute that is not cancelled arms the terminate delegate, which records and logs
' the item count. Each stage first clears the delegates of the stages after it, so a failed or
' skipped stage leaves those as Nothing and nothing from a previous cycle is run again.
Imports Jallavik.Framework.Core.Time
Imports Jallavik.Framework.App
Imports Jallavik.Framework
Imports Jallavik.Framework.Net.RSS

Namespace Core.Time.Scheduler

    ''' <summary>
    ''' Task scheduler per il download automatico del feedrss
    ''' </summary>
    ''' <remarks></remarks>
    <TaskTargetConfigurationDefaultValues("RSSNewsDownloader", "", "{""Scope"":2,""FirstTrigger"":21,""Interval"":36000000000,""InBackground"":true}", True)> _
    <TaskTarget("RSSNewsDownloader", "Download automatico feed RSS delle notizie Jallavik", "it", Framework.Core.Time.Scheduler.enTaskFirstTrigger.ApplicationLaunch, Framework.Core.Time.Scheduler.enTaskScope.AllApplication)> _
    <TaskTarget("RSSNewsDownloader", "Automatic Download of RSS feed for Jallavik News", "en", Framework.Core.Time.Scheduler.enTaskFirstTrigger.ApplicationLaunch, Framework.Core.Time.Scheduler.enTaskScope.AllApplication)> _
    Public Class clRssNewsDownloader : Inherits clRSSChannel : Implements Framework.Core.Time.Scheduler.Interfaces.ITaskTarget

        ''' <summary>
        ''' Must equal the name used in the TaskTarget attributes. Each delegate acts only on a
        ''' wrapper whose Name matches it, and it prefixes every GlobalObject key, for example
        ''' "RSSNewsDownloader.Title".
        ''' </summary>
        Private Const TASK_NAME As String = "RSSNewsDownloader"

        ''' <summary>
        ''' Holds the execute-stage delegate. target_TaskInit resets it to Nothing and sets it again
        ''' only after the channel info downloads.
        ''' </summary>
        Private deleTaskExecuteDelegate As Framework.Core.Time.Scheduler.TaskEventHandler(Of Framework.CancelEventArgs(Of Framework.Core.Time.Scheduler.clTaskWrapper)) = Nothing
        ''' <summary>
        ''' Holds the terminate-stage delegate. target_TaskExecute resets it to Nothing and sets it
        ''' again only when the execute call was not cancelled.
        ''' </summary>
        Private deleTaskTerminateDelegate As Framework.Core.Time.Scheduler.TaskEventHandler(Of Framework.CancelEventArgs(Of Framework.Core.Time.Scheduler.clTaskWrapper)) = Nothing

        ''' <summary>
        ''' Delegate di inizializzazione del task
        ''' </summary>
        Public ReadOnly Property TaskInitDelegate() As Framework.Core.Time.Scheduler.TaskEventHandler(Of Framework.CancelEventArgs(Of Framework.Core.Time.Scheduler.clTaskWrapper)) Implements Framework.Core.Time.Scheduler.Interfaces.ITaskTarget.TaskInitDelegate
            Get
                ' Builds a fresh delegate on every read, and it always points at target_TaskInit.
                ' Init is therefore the one stage the scheduler can start without any earlier
                ' stage having run.
                Return New Framework.Core.Time.Scheduler.TaskEventHandler(Of Framework.CancelEventArgs(Of Framework.Core.Time.Scheduler.clTaskWrapper))(AddressOf target_TaskInit)
            End Get
        End Property

        ''' <summary>
        ''' Delegate di esecuzione del task
        ''' </summary>
        Public Property TaskExecuteDelegate() As Framework.Core.Time.Scheduler.TaskEventHandler(Of Framework.CancelEventArgs(Of Framework.Core.Time.Scheduler.clTaskWrapper)) Implements Framework.Core.Time.Scheduler.Interfaces.ITaskTarget.TaskExecuteDelegate
            Get
                Return deleTaskExecuteDelegate
            End Get
            Protected Set(ByVal value As Framework.Core.Time.Scheduler.TaskEventHandler(Of Framework.CancelEventArgs(Of Framework.Core.Time.Scheduler.clTaskWrapper)))
                deleTaskExecuteDelegate = value
            End Set
        End Property

        ''' <summary>
        ''' Delegate di terminazione del task
        ''' </summary>
        Public Property TaskTerminateDelegate() As Framework.Core.Time.Scheduler.TaskEventHandler(Of Framework.CancelEventArgs(Of Framework.Core.Time.Scheduler.clTaskWrapper)) Implements Framework.Core.Time.Scheduler.Interfaces.ITaskTarget.TaskTerminateDelegate
            Get
                Return deleTaskTerminateDelegate
            End Get
            Protected Set(ByVal value As Framework.Core.Time.Scheduler.TaskEventHandler(Of Framework.CancelEventArgs(Of Framework.Core.Time.Scheduler.clTaskWrapper)))
                deleTaskTerminateDelegate = value
            End Set
        End Property

        ''' <summary>
        ''' Delegate interno di inizializzazione di ogni ciclo di download
        ''' </summary>
        ''' <param name="sender">Istanza dello scheduler</param>
        ''' <param name="e">Wrapper del task</param>
        ''' <remarks></remarks>
        Private Sub target_TaskInit(sender As Framework.Core.Time.Scheduler.clTaskScheduler, e As Framework.CancelEventArgs(Of Framework.Core.Time.Scheduler.clTaskWrapper))
            ' Clearing both later stages first means that if this init fails, or the wrapper is
            ' for another task, the scheduler finds no execute or terminate delegate left over
            ' from the previous cycle.
            Me.TaskExecuteDelegate = Nothing
            Me.TaskTerminateDelegate = Nothing

            ' A call with no scheduler, no wrapper or a different task name falls through
            ' silently: e.Cancel is left as it came, and both later delegates stay Nothing.
            If sender IsNot Nothing AndAlso e.Value IsNot Nothing AndAlso e.Value.Name = clRssNewsDownloader.TASK_NAME Then
                'scarica info canale notizie
                If Me.proGetChannelInfo() Then
                    ' The channel's Title, Description and Link are published as separate global
                    ' entries. Readers elsewhere find them under the task-name prefix rather than
                    ' through this instance.
                    BaseApp.Current.GlobalObject(clRssNewsDownloader.TASK_NAME & ".Title") = Me.Title
                    BaseApp.Current.GlobalObject(clRssNewsDownloader.TASK_NAME & ".Description") = Me.Description
                    BaseApp.Current.GlobalObject(clRssNewsDownloader.TASK_NAME & ".Link") = Me.Link

                    ' Arms the next stage. The scheduler only gets an execute delegate after the
                    ' header download has succeeded.
                    Me.TaskExecuteDelegate = AddressOf target_TaskExecute
                Else
                    ' The exception captured by the inherited channel code is copied onto the
                    ' wrapper, so the scheduler can report why this trigger failed.
                    e.Value.LastTriggerException = Me.LastException
                    e.Value.LastTriggerStatusMessage = BaseApp.GetString("Eccezione in fase di download delle notizie")

                    ' Cancelling here, with TaskExecuteDelegate still Nothing, stops the cycle
                    ' before any items are fetched.
                    e.Cancel = True
                End If
            End If
        End Sub

        ''' <summary>
        ''' Delegate interno di esecuzione di ogni ciclo di donwload
        ''' </summary>
        ''' <param name="sender">Istanza dello scheduler</param>
        ''' <param name="e">Wrapper del task</param>
        ''' <remarks></remarks>
        Private Sub target_TaskExecute(sender As Framework.Core.Time.Scheduler.clTaskScheduler, e As Framework.CancelEventArgs(Of Framework.Core.Time.Scheduler.clTaskWrapper))
            ' Stays 0 when the name does not match or the feed returns no items. The terminate
            ' closure then reports 0 downloads.
            Dim intCount As Integer = 0

            ' Clears any terminate delegate left from a previous cycle, so a cancelled execute
            ' leaves none behind.
            Me.TaskTerminateDelegate = Nothing
            Try
                If sender IsNot Nothing AndAlso e.Value IsNot Nothing AndAlso e.Value.Name = clRssNewsDownloader.TASK_NAME Then
                    Dim lstItems As ArrayList = Me.GetChannelItems

                    ' A Nothing or empty list is not published. The previous value under the
                    ' "RSSNewsDownloader.Items" key stays in place instead of being replaced by an
                    ' empty list.
                    If lstItems IsNot Nothing AndAlso lstItems.Count > 0 Then
                        BaseApp.Current.GlobalObject(clRssNewsDownloader.TASK_NAME & ".Items") = lstItems
                        intCount = lstItems.Count
                    End If
                End If

            Catch ex As Exception
                ' Any exception from the item download is recorded on the wrapper with the same
                ' status text the init stage uses for its failure.
                e.Value.LastTriggerException = ex
                e.Value.LastTriggerStatusMessage = BaseApp.GetString("Eccezione in fase di download delle notizie")

                e.Cancel = True
            Finally
                ' Runs after both success and failure. The terminate delegate is armed only when
                ' nothing set e.Cancel, including the Catch block above.
                If e.Cancel = False Then
                    ' The closure captures intCount by reference. With 12 items published,
                    ' terminate formats the status with 12 and logs that same text at INFO
                    ' severity.
                    Me.TaskTerminateDelegate = Sub(sender2 As Framework.Core.Time.Scheduler.clTaskScheduler, e2 As Framework.CancelEventArgs(Of Framework.Core.Time.Scheduler.clTaskWrapper))
                                                   Dim strStatus As String = BaseApp.GetStringFormat("Download automatico di {0} notizie", intCount.ToString)

                                                   e2.Value.LastTriggerException = Nothing
                                                   e2.Value.LastTriggerStatusMessage = strStatus
                                                   BaseApp.Current.GlobalLogger().AppendLine("Indicate", Framework.Core.Log.enGlobalLoggerSeverity.INFO, strStatus)

                                                   ' Marks the terminate stage as completed without
                                                   ' cancellation, after the exception field has been
                                                   ' cleared and the count recorded.
                                                   e2.Cancel = False
                                               End Sub
                End If
            End Try
        End Sub


        ''' <summary>
        ''' COstruttore base
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            ' Runs before FeedURL is set, so the inherited request headers are ready for the first
            ' download.
            Me.proGetDefaultUserAgentAndReferer()

            ' The feed address is read from the application string resources under "Link.News",
            ' not hard-coded.
            Me.FeedURL = BaseApp.GetString("Link.News")
            Me.OpenGraphItemMaxCount = 6
        End Sub

    End Class
End Namespace
