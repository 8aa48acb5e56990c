' Runs a scheduled task that reads an RSS channel and shares its header and items through the
' application's global object store. The scheduler fetches the init handler first. Init clears the
' other two handlers and arms the execute handler only when the channel info loads. Execute reads
' the items and, unless it cancelled, arms a terminate handler that reports the news count. The
' two private delegate fields carry this chain from one phase to the next.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Core.Time.Scheduler
Imports Jallavik.Framework.Core.Time.Scheduler.Interfaces
Imports Jallavik.Framework.Core.Time.Scheduler.Attributes
Imports Jallavik.Framework.Net.RSS

Namespace Time.Scheduler

	''' <summary>
	''' The same task name is registered twice, once with an Italian and once with an English
	''' description, both with the same first trigger and scope.
	''' </summary>
	<TaskTargetAttribute("RSSNewsDownloader", "Download automatico feed RSS delle notizie Jallavik", "it", enTaskFirstTrigger.ApplicationLaunch, enTaskScope.Computer)>
	<TaskTargetAttribute("RSSNewsDownloader", "Automatic Download of RSS feed for Jallavik News", "en", enTaskFirstTrigger.ApplicationLaunch, enTaskScope.Computer)>
	<TaskTargetConfigurationDefaultValuesAttribute("RSSNewsDownloader", "", "{""Scope"":2,""FirstTrigger"":21,""Interval"":36000000000,""InBackground"":true}", True)>
	Public Class clRssNewsDownloader
		Inherits clRSSChannel
		Implements ITaskTarget

		''' <summary>
		''' Every handler returns early unless the wrapped task's name equals this constant, so it
		''' must match the attribute names.
		''' </summary>
		Const TASK_NAME As String = "RSSNewsDownloader"

#Region "  TaskExecuteDelegate & TaskTerminateDelegate implementation"

		''' <summary>
		''' These start empty and are set only by the init and execute handlers, so a phase stays
		''' unarmed until the one before it succeeds.
		''' </summary>
		Private deleTaskExecuteDelegate As TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)) = Nothing
		Private deleTaskTerminateDelegate As TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)) = Nothing

		Public ReadOnly Property TaskInitDelegate As TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)) Implements ITaskTarget.TaskInitDelegate
			Get
				Return AddressOf target_TaskInit
			End Get
		End Property

		Public Property TaskExecuteDelegate As TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)) Implements ITaskTarget.TaskExecuteDelegate
			Get
				Return deleTaskExecuteDelegate
			End Get
			Protected Set(value As TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)))
				deleTaskExecuteDelegate = value
			End Set
		End Property

		Public Property TaskTerminateDelegate As TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)) Implements ITaskTarget.TaskTerminateDelegate
			Get
				Return deleTaskTerminateDelegate
			End Get
			Protected Set(value As TaskEventHandler(Of CancelEventArgs(Of clTaskWrapper)))
				deleTaskTerminateDelegate = value
			End Set
		End Property

		Private Sub target_TaskInit(ByVal sender As clTaskScheduler, ByVal e As CancelEventArgs(Of clTaskWrapper))
			' Reset first, so a failed or foreign init leaves no stale handler from an earlier
			' run.
			TaskExecuteDelegate = Nothing
			TaskTerminateDelegate = Nothing
			If sender Is Nothing Then Exit Sub
			If e.Value Is Nothing Then Exit Sub
			If e.Value.Name <> TASK_NAME Then Exit Sub

			' Title, Description and Link are read after the base call fills them, and are
			' published under fixed keys.
			If proGetChannelInfo() Then
				BaseApp.Current.GlobalObject("RSSNewsDownloader.Title") = Title
				BaseApp.Current.GlobalObject("RSSNewsDownloader.Description") = Description
				BaseApp.Current.GlobalObject("RSSNewsDownloader.Link") = Link

				TaskExecuteDelegate = AddressOf target_TaskExecute
			Else
				' On failure the base class's last exception and a status message are recorded,
				' and the cancel marks the run as failed.
				e.Value.LastTriggerException = LastException
				e.Value.LastTriggerStatusMessage = BaseApp.GetString("Eccezione in fase di download delle notizie")
				e.Cancel = True
			End If
		End Sub

		Private Sub target_TaskExecute(ByVal sender As clTaskScheduler, ByVal e As CancelEventArgs(Of clTaskWrapper))
			Dim iNewsCount As Integer = 0

			' Cleared before the work, so a failing run never keeps the previous run's terminate
			' handler.
			TaskTerminateDelegate = Nothing
			Try
				If sender Is Nothing Then Exit Sub
				If e.Value Is Nothing Then Exit Sub
				If e.Value.Name <> TASK_NAME Then Exit Sub

				Dim aItems As ArrayList = MyBase.GetChannelItems()
				' A missing or empty list leaves the previously stored items in place and the
				' count at zero.
				If aItems IsNot Nothing AndAlso aItems.Count > 0 Then
					BaseApp.Current.GlobalObject("RSSNewsDownloader.Items") = aItems
					iNewsCount = aItems.Count
				End If
			Catch ex As Exception
				e.Value.LastTriggerException = ex
				e.Value.LastTriggerStatusMessage = BaseApp.GetString("Eccezione in fase di download delle notizie")
				e.Cancel = True
			Finally
				' This also runs after the early exits inside the Try, so those paths arm a
				' terminate handler that reports zero news.
				If Not e.Cancel Then
					TaskTerminateDelegate =
							Sub(sender2 As clTaskScheduler, e2 As CancelEventArgs(Of clTaskWrapper))
								' The lambda captures iNewsCount, so with 8 items downloaded, {0}
								' becomes 8.
								Dim sMessage As String = BaseApp.GetStringFormat("Download automatico di {0} notizie", {iNewsCount.ToString()})
								e2.Value.LastTriggerException = Nothing
								e2.Value.LastTriggerStatusMessage = sMessage
								BaseApp.Current.GlobalLogger.AppendLine("Indicate", enGlobalLoggerSeverity.DBGDebug, sMessage)
								e2.Cancel = False
							End Sub
				End If
			End Try
		End Sub

#End Region

#Region "  Costructor"

		''' <summary>
		''' The user agent, referer and feed address are set here, so the base channel is ready
		''' before any task phase runs.
		''' </summary>
		Public Sub New()
			proGetDefaultUserAgentAndReferer()
			FeedURL = BaseApp.GetString("Link.News")
			OpenGraphItemMaxCount = 6
		End Sub

#End Region
	End Class
End Namespace
