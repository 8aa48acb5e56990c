' Mirrors the download manager's downloads and uploads into rows of a "Traffic" table in a
' DataSet, and keeps those rows current. The constructor subscribes to the manager's add and
' remove events and seeds one row per existing transfer. Two hashtables link each row to its
' transfer in both directions. Transfer events and a half-second timer both write fresh progress
' into the rows on the form's thread. The timer stops itself once no transfer is working. Start
' and Pause act on the transfer behind the Selected row. A separate object-keyed counter table is
' kept alongside.
Imports System
Imports System.Timers
Imports System.Windows.Forms
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI
Imports MyDownloader.Core
Imports MyDownloader.Core.Common

Namespace Files.Sharing
	''' <summary>
	''' Class that keeps the table of the file sharing traffic (downloads and uploads) up to date.
	''' </summary>
	''' <remarks>
	''' </remarks>
	Public Class clFileSharingTraffic

#Region " Delegates "

		Private Delegate Sub ActionDownloader(ByVal d As Downloader, ByVal row As DataRow)
		Private Delegate Sub ActionUploader(ByVal u As Uploader, ByVal row As DataRow)

		Public Delegate Sub ShowTrafficWindowDelegate(ByVal gGUID As Guid)

#End Region

#Region " Timer "

		''' <summary>
		''' Holds Nothing whenever periodic refreshing is off; RefreshTimer and priRemoveRow create,
		''' stop and clear it.
		''' </summary>
		Dim timRefresher As Timers.Timer

#End Region

#Region " Members "

		''' <summary>
		''' Keyed by DataRow, holding the Downloader or Uploader shown in it; removal sets the value
		''' to Nothing rather than removing the key, and Item returns Nothing in both cases.
		''' </summary>
		Private mapRowToTraffic As New Hashtable()
		''' <summary>
		''' Reverse of mapRowToTraffic, keyed by the transfer object; UpdateDownload and
		''' UpdateUpload use a Nothing result here to decide that a row must be added.
		''' </summary>
		Private mapTrafficToRow As New Hashtable()

		Private dsDataSource As DataSet

		Private rowSelected As DataRow
		Private deleShowUploadDelegate As ShowTrafficWindowDelegate
		Private deleShowDownloadDelegate As ShowTrafficWindowDelegate

#End Region

#Region " Properties "

		''' <summary>
		''' Property for getting a reference to the datasource for this control.
		''' </summary>
		Public ReadOnly Property DataSource() As DataSet
			Get
				Return dsDataSource
			End Get
		End Property

		''' <summary>
		''' Property for getting/setting the state of a refreshing timer.
		''' </summary>
		Public Property RefreshTimer() As Boolean
			Get
				' Reports whether a timer currently exists, not whether it is enabled.
				Return (Not (timRefresher Is Nothing))
			End Get
			Set(ByVal booNewValue As Boolean)
				' Setting True twice keeps the existing timer; setting False disposes it, so the
				' next True builds a new one with a new handler.
				If (booNewValue) Then
					If timRefresher Is Nothing Then
						Dim ahandler As New ElapsedEventHandler(Sub(sender As Object, e As ElapsedEventArgs)
																	UpdateList()
																End Sub)

						timRefresher = New Timers.Timer()
						AddHandler timRefresher.Elapsed, ahandler
						' With SynchronizingObject set, Elapsed is raised on the main form's
						' thread, so UpdateList touches the table there; the interval of 500 ms
						' gives two refreshes per second.
						timRefresher.SynchronizingObject = clThreadSafeCalls.MainForm
						timRefresher.Interval = 500
						timRefresher.Enabled = True
					End If
				Else
					If Not (timRefresher Is Nothing) Then
						timRefresher.Stop()
						timRefresher.Dispose()
						timRefresher = Nothing
					End If
				End If
			End Set
		End Property

		''' <summary>
		''' Access to the table of Counters.
		''' </summary>
		''' <value>Number of counted objects.</value>
		Public ReadOnly Property Counter(ByVal obj As Object) As Integer
			Get
				Dim i As Integer = 0
				' Reads hashCounters directly rather than CountersTable, so a query never creates
				' the table; a missing table, an empty table or an absent key all yield 0.
				If Not (hashCounters Is Nothing OrElse hashCounters.Count <= 0 OrElse Not hashCounters.ContainsKey(obj)) Then
					i = hashCounters.Item(obj)
				End If
				Return i
			End Get
		End Property

		''' <summary>
		''' Chosen from outside; Start and Pause look up the transfer for this row and do nothing
		''' while it is Nothing.
		''' </summary>
		Public Property Selected As DataRow
			Get
				Return rowSelected
			End Get
			Set(ByVal rowNew As DataRow)
				rowSelected = rowNew
			End Set
		End Property

		''' <summary>
		''' Callers may set the callback, but only this class and subclasses may read it; ShowUpload
		''' invokes it.
		''' </summary>
		Public Property ShowUploadDelegate() As ShowTrafficWindowDelegate
			Protected Get
				Return deleShowUploadDelegate
			End Get

			Set(ByVal newhandlerUploadTraffic As ShowTrafficWindowDelegate)
				deleShowUploadDelegate = newhandlerUploadTraffic
			End Set
		End Property

		Public Property ShowDownloadDelegate() As ShowTrafficWindowDelegate
			Protected Get
				Return deleShowDownloadDelegate
			End Get

			Set(ByVal newhandlerDownloadTraffic As ShowTrafficWindowDelegate)
				deleShowDownloadDelegate = newhandlerDownloadTraffic
			End Set
		End Property

#End Region

#Region " Methods "

#Region " Public "

		Public Sub UpdateList()
			Dim iDownloadCount As Integer = 0

			' Without a form handle no rows are touched and the count stays 0, so the last line
			' turns refreshing off.
			If clThreadSafeCalls.IsHandleCreated Then
				Try
					Dim tableTraffic As DataTable = If(DataSource.Tables.Contains("Traffic"), DataSource.Tables("Traffic"), Nothing)

					If Not (tableTraffic Is Nothing) AndAlso tableTraffic.Rows.Count > 0 Then
						For i As Integer = 0 To tableTraffic.Rows.Count - 1
							Dim row As DataRow = tableTraffic.Rows(i)
							' A row whose map entry is missing or was cleared on removal yields
							' Nothing here and is deleted from the table.
							Dim obTraffic = mapRowToTraffic.Item(row)
							If obTraffic Is Nothing Then
								row.Delete()
							ElseIf TypeOf obTraffic Is Downloader Then
								Dim cDownloader As Downloader = DirectCast(obTraffic, Downloader)
								UpdateDownload(cDownloader, row)
								' Counts working transfers; uploads are compared against
								' DownloaderState as well and add to the same count.
								If cDownloader.State = DownloaderState.Working Then
									iDownloadCount += 1
								End If
							ElseIf TypeOf obTraffic Is Uploader Then
								Dim cUploader As Uploader = DirectCast(obTraffic, Uploader)
								UpdateUpload(cUploader, row)
								If cUploader.State = DownloaderState.Working Then
									iDownloadCount += 1
								End If
							Else
								row.Delete()
							End If
						Next
					End If
				Catch ex As Exception
				End Try
			End If

			' This keeps the timer alive only while something is working; e.g. with one download
			' Working and two Paused the count is 1 and the timer stays, with all Paused it is 0
			' and the timer is disposed.
			RefreshTimer = (iDownloadCount > 0)
		End Sub

		''' <summary>
		''' A transfer with no row yet, including one whose row was removed and whose map entry was
		''' set to Nothing, gets a new row instead of an update.
		''' </summary>
		Public Sub UpdateDownload(ByVal cDownloader As Downloader)
			Dim rowTraffic As DataRow = mapTrafficToRow.Item(cDownloader)
			If rowTraffic Is Nothing Then
				priAddDownload(cDownloader)
			Else
				UpdateDownload(cDownloader, rowTraffic)
			End If
		End Sub

		Public Sub UpdateDownload(ByVal cDownloader As Downloader, ByVal rowTraffic As DataRow)

			Try
				' Rows already detached from the table are skipped, as is a missing row.
				If Not (rowTraffic Is Nothing OrElse rowTraffic.RowState = DataRowState.Detached) Then

					' A row with no stored state is treated as Working, so its first refresh
					' always writes.
					Dim oldstate As DownloaderState = If(rowTraffic.IsNull("State"), DownloaderState.Working, rowTraffic.Field(Of DownloaderState)("State"))
					' Writes when the state changed or the stored state is still active; e.g.
					' stored Paused and downloader still Paused leaves the row alone, while stored
					' Working is rewritten on every call.
					If (oldstate <> cDownloader.State) Or oldstate = DownloaderState.Working _
						Or oldstate = DownloaderState.WaitingForReconnect Then

						rowTraffic("Size") = ByteFormatter.ToString(cDownloader.FileSize)
						rowTraffic("Completed") = ByteFormatter.ToString(cDownloader.Transfered)
						rowTraffic("Progress") = cDownloader.Progress
						' The "0.##" format drops trailing zeros: a progress of 40 shows "40%",
						' 12.5 shows "12.5%".
						rowTraffic("ProgressDS") = String.Format("{0:0.##}%", cDownloader.Progress)
						rowTraffic("Left") = TimeSpanFormatter.ToString(cDownloader.Left)
						' Rate is divided by 1024 before formatting, so 1536 bytes per second
						' shows "1.5 KB/s".
						rowTraffic("Rate") = String.Format("{0:0.##} KB/s", cDownloader.Rate / 1024)
						' An error message takes precedence over the status message; with neither,
						' only the state name is shown.
						If (cDownloader.LastError IsNot Nothing) Then
							rowTraffic("StateDS") = cDownloader.State.ToString() & ", " & cDownloader.LastError.Message
						ElseIf String.IsNullOrEmpty(cDownloader.StatusMessage) Then
							rowTraffic("StateDS") = cDownloader.State.ToString()
						Else
							rowTraffic("StateDS") = cDownloader.State.ToString() & ", " & cDownloader.StatusMessage
						End If
						rowTraffic("State") = cDownloader.State
						' Resuming is marked possible when no remote file information exists yet
						' or the server accepts ranges.
						rowTraffic("Resume") = (cDownloader.RemoteFileInfo Is Nothing OrElse cDownloader.RemoteFileInfo.AcceptRanges)

						rowTraffic("URL") = cDownloader.ResourceLocation.URL

						If oldstate = DownloaderState.Working Or DownloaderState.WaitingForReconnect Then RefreshTimer = True

					End If
				End If

			Catch ex As Exception
			End Try
		End Sub

		Public Sub UpdateUpload(ByVal cUploader As Uploader)
			Dim rowTraffic As DataRow = mapTrafficToRow.Item(cUploader)
			If rowTraffic Is Nothing Then
				priAddUpload(cUploader)
			Else
				UpdateUpload(cUploader, rowTraffic)
			End If
		End Sub

		Public Sub UpdateUpload(ByVal cUploader As Uploader, ByVal rowTraffic As DataRow)

			' Any exception while writing the row is caught and discarded, leaving the columns
			' written so far in place.
			Try
				If Not (rowTraffic Is Nothing OrElse rowTraffic.RowState = DataRowState.Detached) Then

					Dim oldstate As DownloaderState = If(rowTraffic.IsNull("State"), DownloaderState.Working, rowTraffic.Field(Of DownloaderState)("State"))
					If (oldstate <> cUploader.State) Or oldstate = DownloaderState.Working _
						Or oldstate = DownloaderState.WaitingForReconnect Then

						' Size comes from the local file, since an upload sends that file.
						rowTraffic("Size") = ByteFormatter.ToString(cUploader.LocalFileSize)
						rowTraffic("Completed") = ByteFormatter.ToString(cUploader.Transfered)
						rowTraffic("Progress") = cUploader.Progress
						rowTraffic("ProgressDS") = String.Format("{0:0.##}%", cUploader.Progress)
						rowTraffic("Left") = TimeSpanFormatter.ToString(cUploader.Left)
						rowTraffic("Rate") = String.Format("{0:0.##} KB/s", cUploader.Rate / 1024)
						If (cUploader.LastError IsNot Nothing) Then
							rowTraffic("StateDS") = cUploader.State.ToString() & ", " & cUploader.LastError.Message
						ElseIf String.IsNullOrEmpty(cUploader.StatusMessage) Then
							rowTraffic("StateDS") = cUploader.State.ToString()
						Else
							rowTraffic("StateDS") = cUploader.State.ToString() & ", " & cUploader.StatusMessage
						End If
						rowTraffic("State") = cUploader.State
						rowTraffic("Resume") = (cUploader.RemoteFileInfo Is Nothing OrElse cUploader.RemoteFileInfo.AcceptRanges)

						If oldstate = DownloaderState.Working Or DownloaderState.WaitingForReconnect Then RefreshTimer = True

					End If
				End If

			Catch ex As Exception
			End Try
		End Sub

		''' <summary>
		''' Checks Uploader first, then Downloader; a selected row mapped to neither type does
		''' nothing.
		''' </summary>
		Public Sub Start()
			If Not (Selected Is Nothing) Then
				Dim obTraffic = mapRowToTraffic.Item(Selected)
				If Not (obTraffic Is Nothing) Then
					If TypeOf obTraffic Is Uploader Then
						DirectCast(obTraffic, Uploader).Start()
					ElseIf TypeOf obTraffic Is Downloader Then
						DirectCast(obTraffic, Downloader).Start()
					End If
				End If
			End If
		End Sub

		Public Sub Pause()
			If Not (Selected Is Nothing) Then
				Dim obTraffic = mapRowToTraffic.Item(Selected)
				If Not (obTraffic Is Nothing) Then
					If TypeOf obTraffic Is Uploader Then
						DirectCast(obTraffic, Uploader).Pause()
					ElseIf TypeOf obTraffic Is Downloader Then
						DirectCast(obTraffic, Downloader).Pause()
					End If
				End If
			End If
		End Sub

		Public Sub PauseAll()
			' The table is refreshed right away so the paused states show without waiting for the
			' timer.
			DownloadManager.Instance.PauseAll()
			UpdateList()
		End Sub

		''' <summary>
		''' Add an object to the table of counters.
		''' </summary>
		''' <param name="obj">Object to add.</param>
		Public Function CounterUp(ByVal obj As Object) As Integer
			' First call for an object stores and returns 1, the second returns 2, and so on.
			Dim i As Integer = 0
			If (CountersTable.ContainsKey(obj)) Then
				i = CountersTable.Item(obj) + 1
				CountersTable.Item(obj) = i
			Else
				i += 1
				CountersTable.Add(obj, i)
			End If

			Return i
		End Function

		''' <summary>
		''' Remove an object from the table of counters.
		''' </summary>
		''' <param name="obj">Object to remove.</param>
		Public Function CounterDown(ByVal obj As Object) As Integer
			' From a count of 1 the entry is removed and 0 returned; an absent object also returns
			' 0 and changes nothing.
			Dim i As Integer = 0
			If (CountersTable.ContainsKey(obj)) Then
				i = CountersTable.Item(obj) - 1
				If (i <= 0) Then
					CountersTable.Remove(obj)
				Else
					CountersTable.Item(obj) = i
				End If
			End If

			Return i
		End Function

		''' <summary>
		''' Remove all instaces of an object from the table of counters.
		''' </summary>
		''' <param name="obj">Object to remove.</param>
		Public Function CounterReset(ByVal obj As Object) As Boolean
			' Returns True only when an entry existed and was removed, whatever its count was.
			Dim b As Boolean = False
			If (CountersTable.ContainsKey(obj)) Then
				CountersTable.Remove(obj)
				b = True
			End If

			Return b
		End Function

		Public Sub ShowUpload(ByVal gGUID As Guid)
			Try
				If Not (ShowUploadDelegate Is Nothing) Then
					' From another thread the callback is marshalled through clThreadSafeCalls
					' with the GUID as its argument; on the form's thread it runs directly.
					' Exceptions from either path are discarded.
					If clThreadSafeCalls.InvokeRequired Then
						clThreadSafeCalls.Invoke(ShowUploadDelegate, gGUID)
					Else
						ShowUploadDelegate.Invoke(gGUID)
					End If
				End If
			Catch ex As Exception
			End Try
		End Sub

		Public Sub ShowDownload(ByVal gGUID As Guid)
			Try
				If Not (ShowDownloadDelegate Is Nothing) Then
					If clThreadSafeCalls.InvokeRequired Then
						clThreadSafeCalls.Invoke(ShowDownloadDelegate, gGUID)
					Else
						ShowDownloadDelegate.Invoke(gGUID)
					End If
				End If
			Catch ex As Exception
			End Try
		End Sub

#End Region

#Region " Protected "

		''' <summary>
		''' Access to the table of Counters.
		''' </summary>
		''' <value>Table of Counters.</value>
		Protected Overridable ReadOnly Property CountersTable() As Hashtable
			Get
				' Created on first use with an initial capacity of 10; being Overridable, a
				' subclass may supply its own table.
				If (hashCounters Is Nothing) Then
					hashCounters = New Hashtable(10)
				End If

				Return hashCounters
			End Get
		End Property

#End Region

#Region " Private "

		Private Sub Instance_DownloadAdded(ByVal sender As Object, ByVal e As DownloaderEventArgs)

			' Manager events may come from worker threads, so when a form handle exists the add is
			' queued onto the form's thread; otherwise it runs on the calling thread.
			If clThreadSafeCalls.IsHandleCreated Then
				clThreadSafeCalls.BeginInvoke(New MethodInvoker(Sub() priAddDownload(e.Downloader)))
			Else
				priAddDownload(e.Downloader)

			End If
		End Sub

		Private Sub Instance_DownloadRemoved(ByVal sender As Object, ByVal e As DownloaderEventArgs)
			' Deletes the row and clears both map entries, so UpdateList and the single-argument
			' update methods no longer find this transfer.
			Dim invoke = New MethodInvoker(Sub()
											   Dim rowTraffic As DataRow = mapTrafficToRow.Item(e.Downloader)
											   If Not (rowTraffic Is Nothing) Then
												   rowTraffic.Delete()
												   mapTrafficToRow.Item(e.Downloader) = Nothing
												   mapRowToTraffic.Item(rowTraffic) = Nothing
											   End If
										   End Sub)

			priRemoveRow(invoke)
		End Sub

		Private Sub Instance_UploadAdded(ByVal sender As Object, ByVal e As UploaderEventArgs)
			If clThreadSafeCalls.IsHandleCreated Then
				clThreadSafeCalls.BeginInvoke(New MethodInvoker(Sub() priAddUpload(e.Uploader)))
			Else
				priAddUpload(e.Uploader)
			End If
		End Sub

		Private Sub Instance_UploadRemoved(ByVal sender As Object, ByVal e As UploaderEventArgs)
			Dim invoke = New MethodInvoker(Sub()
											   Dim rowTraffic As DataRow = mapTrafficToRow.Item(e.Uploader)
											   If Not (rowTraffic Is Nothing) Then
												   rowTraffic.Delete()
												   mapTrafficToRow.Item(e.Uploader) = Nothing
												   mapRowToTraffic.Item(rowTraffic) = Nothing
											   End If
										   End Sub)

			priRemoveRow(invoke)
		End Sub

		''' <summary>
		''' Runs the removal of a row on the form's thread, after the refresher timer is stopped there.
		''' </summary>
		Private Sub priRemoveRow(ByVal invoke As MethodInvoker)
			' When already on the form's thread the removal runs at once and the timer is left as
			' it is.
			If clThreadSafeCalls.InvokeRequired Then

				' The timer is handled on the form's thread, where the refresh also runs. There it
				' is stopped before the removal is queued. Dispose raises Disposed,
				' whose handler queues the removal. The field is then cleared, so refreshing stays
				' off until something sets it again.
				clThreadSafeCalls.BeginInvoke(New MethodInvoker(Sub()
					If (Not timRefresher Is Nothing) Then
						AddHandler timRefresher.Disposed, Sub(sender2, args)
							clThreadSafeCalls.BeginInvoke(invoke)
						End Sub
						timRefresher.Stop()
						timRefresher.Dispose()
						timRefresher = Nothing
					Else
						clThreadSafeCalls.BeginInvoke(invoke)
					End If
				End Sub))

			Else

				invoke.Invoke()

			End If
		End Sub

		''' <summary>
		''' Builds one row per transfer and hooks its events so later changes reach that same row.
		''' </summary>
		Private Sub priAddDownload(ByVal cDownloader As Downloader)
			'Filter the traffic
			If cDownloader.TaskDescription.ToLowerInvariant().Contains("Autoupdate".ToLowerInvariant()) Then Exit Sub

			' Without a "Traffic" table the transfer is neither shown nor mapped, and no listeners
			' are attached.
			Dim tableTraffic As DataTable = If(DataSource.Tables.Contains("Traffic"), DataSource.Tables("Traffic"), Nothing)
			If (tableTraffic Is Nothing) Then Exit Sub

			Dim rowTraffic As DataRow = tableTraffic.NewRow()
			' Each row gets its own new GUID, independent of the transfer object.
			rowTraffic("GUID") = Guid.NewGuid()
			rowTraffic("Ext") = IO.Path.GetExtension(cDownloader.LocalFile)
			rowTraffic("Upload") = cDownloader.ResourceLocation.Upload
			rowTraffic("Text") = cDownloader.LocalFile
			rowTraffic("DS") = cDownloader.TaskDescription
			rowTraffic("Size") = ByteFormatter.ToString(cDownloader.FileSize)
			rowTraffic("Completed") = ByteFormatter.ToString(cDownloader.Transfered)
			rowTraffic("Progress") = cDownloader.Progress
			rowTraffic("ProgressDS") = String.Format("{0:0.##}%", cDownloader.Progress)
			rowTraffic("Left") = TimeSpanFormatter.ToString(cDownloader.Left)
			' The rate reads "0" until the first refresh writes a measured value.
			rowTraffic("Rate") = "0"
			rowTraffic("Added") = cDownloader.CreatedDateTime.ToShortDateString() & " " & cDownloader.CreatedDateTime.ToShortTimeString()
			rowTraffic("State") = cDownloader.State
			rowTraffic("StateDS") = cDownloader.State.ToString()
			' Set True for now; UpdateDownload later recomputes it from the remote file
			' information.
			rowTraffic("Resume") = True
			rowTraffic("URL") = cDownloader.ResourceLocation.URL
			tableTraffic.Rows.Add(rowTraffic)

			' Both directions must be filled: UpdateList and Start/Pause look up by row, the
			' update methods and removal look up by transfer.
			mapRowToTraffic.Item(rowTraffic) = cDownloader
			mapTrafficToRow.Item(cDownloader) = rowTraffic

			' Every listener refreshes this captured row, whatever event fires, on the form's thread.
			Dim refresh As New MethodInvoker(Sub()
				If clThreadSafeCalls.InvokeRequired Then
					clThreadSafeCalls.BeginInvoke(New MethodInvoker(Sub() UpdateDownload(cDownloader, rowTraffic)))
				Else
					UpdateDownload(cDownloader, rowTraffic)
				End If
			End Sub)
			' State events and segment events carry different argument types, so two handlers wrap
			' the same refresh.
			Dim handlerState As New EventHandler(Sub(sender As Object, e As EventArgs) refresh())
			Dim handlerSegment As New EventHandler(Of SegmentEventArgs)(Sub(sender As Object, e As SegmentEventArgs) refresh())

			' Add listeners:
			AddHandler cDownloader.Ending, handlerState
			AddHandler cDownloader.InfoReceived, handlerState
			AddHandler cDownloader.RestartingSegment, handlerSegment
			AddHandler cDownloader.SegmentFailed, handlerSegment
			AddHandler cDownloader.SegmentStarted, handlerSegment
			AddHandler cDownloader.SegmentStarting, handlerSegment
			AddHandler cDownloader.SegmentStoped, handlerSegment
			AddHandler cDownloader.StateChanged, handlerState
		End Sub

		Private Sub priAddUpload(ByVal cUploader As Uploader)
			' Unlike downloads, no task description is filtered out here.
			Dim tableTraffic As DataTable = If(DataSource.Tables.Contains("Traffic"), DataSource.Tables("Traffic"), Nothing)
			If (tableTraffic Is Nothing) Then Exit Sub

			Dim rowTraffic As DataRow = tableTraffic.NewRow()
			rowTraffic("GUID") = Guid.NewGuid()
			rowTraffic("Ext") = IO.Path.GetExtension(cUploader.LocalFile)
			rowTraffic("Upload") = cUploader.ResourceLocation.Upload
			rowTraffic("Text") = cUploader.LocalFile
			rowTraffic("DS") = cUploader.TaskDescription
			rowTraffic("Size") = ByteFormatter.ToString(cUploader.LocalFileSize)
			rowTraffic("Completed") = ByteFormatter.ToString(cUploader.Transfered)
			rowTraffic("Progress") = cUploader.Progress
			rowTraffic("ProgressDS") = String.Format("{0:0.##}%", cUploader.Progress)
			rowTraffic("Left") = TimeSpanFormatter.ToString(cUploader.Left)
			rowTraffic("Rate") = "0"
			rowTraffic("Added") = cUploader.CreatedDateTime.ToShortDateString() & " " & cUploader.CreatedDateTime.ToShortTimeString()
			rowTraffic("State") = cUploader.State
			rowTraffic("StateDS") = cUploader.State.ToString()
			rowTraffic("Resume") = True
			rowTraffic("URL") = cUploader.ResourceLocation.URL
			tableTraffic.Rows.Add(rowTraffic)

			mapRowToTraffic.Item(rowTraffic) = cUploader
			mapTrafficToRow.Item(cUploader) = rowTraffic

			' These handlers call UpdateUpload on whatever thread raises the event, without the
			' marshalling used for downloads.
			Dim handlerState As New EventHandler(Sub(sender As Object, e As EventArgs)
													 UpdateUpload(cUploader, rowTraffic)
												 End Sub)
			Dim handlerSegment As New EventHandler(Of UploaderSegmentEventArgs)(Sub(sender As Object, e As UploaderSegmentEventArgs)
																				  UpdateUpload(cUploader, rowTraffic)
																			  End Sub)

			' Add listeners:
			AddHandler cUploader.Ending, handlerState
			AddHandler cUploader.InfoReceived, handlerState
			AddHandler cUploader.RestartingSegment, handlerSegment
			AddHandler cUploader.SegmentFailed, handlerSegment
			AddHandler cUploader.SegmentStarted, handlerSegment
			AddHandler cUploader.SegmentStarting, handlerSegment
			AddHandler cUploader.SegmentStoped, handlerSegment
			AddHandler cUploader.StateChanged, handlerState
		End Sub

#End Region

#End Region

#Region " Constructor and destructor "

		''' <summary>
		''' Create a new object bound to the supplied datasource.
		''' </summary>
		Public Sub New(ByVal dsDataSourceNew As DataSet)
			' The table is looked up in this DataSet by the name "Traffic" on every add and
			' refresh.
			dsDataSource = dsDataSourceNew

			' Handlers are attached before the existing transfers are read, and transfers added
			' later arrive through these events.
			AddHandler DownloadManager.Instance.DownloadAdded, AddressOf Instance_DownloadAdded
			AddHandler DownloadManager.Instance.DownloadRemoved, AddressOf Instance_DownloadRemoved
			AddHandler DownloadManager.Instance.UploadAdded, AddressOf Instance_UploadAdded
			AddHandler DownloadManager.Instance.UploadRemoved, AddressOf Instance_UploadRemoved

			' Seeds the table with transfers the manager already holds, each passing the same
			' filter and table check as live additions.
			If (DownloadManager.Instance.Downloads.Count > 0) Then
				For Each cDownloader As MyDownloader.Core.Downloader In DownloadManager.Instance.Downloads
					priAddDownload(cDownloader)
				Next
			End If

			If (DownloadManager.Instance.Uploads.Count > 0) Then
				For Each cUploader As MyDownloader.Core.Uploader In DownloadManager.Instance.Uploads
					priAddUpload(cUploader)
				Next
			End If
		End Sub

#End Region

#Region " Data members "

		''' <summary>
		''' Table of Counters.
		''' </summary>
		Private hashCounters As Hashtable

#End Region

	End Class
End Namespace
