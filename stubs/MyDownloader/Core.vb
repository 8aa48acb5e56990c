' Stand-in for MyDownloader: a small working replacement written for this project.
' It downloads a resource (http, https, ftp or file URL) into a local file, in one or more byte
' ranges taken one after the other, and can pause and resume where it stopped.
Imports System.IO
Imports System.Net
Imports System.Threading

Namespace MyDownloader.Core

    ''' <summary>State of a download; the order matches the framework's enDownloaderState.</summary>
    Public Enum DownloaderState As Byte
        NeedToPrepare
        Preparing
        WaitingForReconnect
        Prepared
        Working
        Pausing
        Paused
        Ended
        EndedWithError
    End Enum

    ''' <summary>Where a resource is and how to reach it.</summary>
    <Serializable()>
    Public Class ResourceLocation
        Public Property URL As String
        Public Property Authenticate As Boolean
        Public Property Login As String
        Public Property Password As String
        ''' <summary>Assembly-qualified name of the IProtocolProvider to use; empty: the default one.</summary>
        Public Property ProtocolProviderType As String
        ''' <summary>The resource is the target of an upload.</summary>
        Public Property Upload As Boolean

        Public Shared Function FromURL(ByVal url As String) As ResourceLocation
            Return New ResourceLocation() With {.URL = url}
        End Function

        Public Shared Function IsURL(ByVal url As String) As Boolean
            Dim u As Uri = Nothing
            Return Uri.TryCreate(url, UriKind.Absolute, u)
        End Function

        ''' <summary>Fixes ProtocolProviderType to the provider registered for the URL's scheme.</summary>
        Public Sub BindProtocolProviderType()
            ProtocolProviderType = ProtocolProviderFactory.CreateProvider(URL).GetType().AssemblyQualifiedName
        End Sub

        Public Function GetProtocolProvider(ByVal downloader As Downloader) As IProtocolProvider
            Dim provider As IProtocolProvider
            If String.IsNullOrEmpty(ProtocolProviderType) Then
                provider = ProtocolProviderFactory.CreateProvider(URL)
            Else
                provider = CType(Activator.CreateInstance(Type.GetType(ProtocolProviderType, True)), IProtocolProvider)
            End If
            If downloader IsNot Nothing Then provider.Initialize(downloader)
            Return provider
        End Function
    End Class

    ''' <summary>What the server tells about a resource.</summary>
    <Serializable()>
    Public Class RemoteFileInfo
        Public Property MimeType As String
        Public Property AcceptRanges As Boolean
        Public Property FileSize As Long
        Public Property LastModified As DateTime
    End Class

    ''' <summary>Opens streams on a resource.</summary>
    Public Interface IProtocolProvider
        Sub Initialize(ByVal downloader As Downloader)
        Sub Initialize(ByVal uploader As Uploader)
        Sub Finalize()
        Function CreateStream(ByVal rl As ResourceLocation, ByVal initialPosition As Long, ByVal endPosition As Long) As Stream
        Function GetFileInfo(ByVal rl As ResourceLocation, ByRef stream As Stream) As RemoteFileInfo
    End Interface

    ''' <summary>One byte range of a download.</summary>
    Public Class Segment
        Public Property Index As Integer
        Public Property InitialStartPosition As Long
        Public Property EndPosition As Long
        Public Property Transfered As Long
        Public Property LastError As Exception

        ''' <summary>Bytes of the range (0 when the end is unknown).</summary>
        Public ReadOnly Property TotalToTransfer As Long
            Get
                Return If(EndPosition <= 0, 0L, EndPosition - InitialStartPosition)
            End Get
        End Property

        Public ReadOnly Property StartPosition As Long
            Get
                Return InitialStartPosition + Transfered
            End Get
        End Property
    End Class

    Public Class SegmentEventArgs
        Inherits EventArgs
        Public Sub New(ByVal d As Downloader, ByVal s As Segment)
            Downloader = d
            Segment = s
        End Sub
        Public ReadOnly Property Downloader As Downloader
        Public ReadOnly Property Segment As Segment
    End Class

    Public Class DownloaderEventArgs
        Inherits EventArgs
        Public Sub New(ByVal d As Downloader)
            Downloader = d
        End Sub
        Public ReadOnly Property Downloader As Downloader
    End Class

    ''' <summary>Downloads one resource into LocalFile on a worker thread.</summary>
    Public Class Downloader

        Private ReadOnly objLock As New Object()
        Private thWorker As Thread
        Private boPauseRequested As Boolean
        Private eState As DownloaderState = DownloaderState.NeedToPrepare
        Private dtWorkStart As DateTime
        Private lStartTransfered As Long

        Public Sub New(ByVal rl As ResourceLocation, ByVal mirrors As ResourceLocation(), ByVal localFile As String, ByVal segmentCount As Integer)
            ResourceLocation = rl
            ' The mirror list is stored but never read in this stub, so every segment is fetched
            ' from ResourceLocation alone, unlike MyDownloader, whose Downloader also draws
            ' segments from the mirrors.
            Me.Mirrors = If(mirrors, New ResourceLocation() {})
            Me.LocalFile = localFile
            Me.RequestedSegments = Math.Max(1, segmentCount)
            CreatedDateTime = DateTime.Now
            Segments = New List(Of Segment)()
        End Sub

        Public Property ResourceLocation As ResourceLocation
        Public Property Mirrors As ResourceLocation()
        Public Property LocalFile As String
        Public Property RequestedSegments As Integer
        Public Property CreatedDateTime As DateTime
        Public Property TaskDescription As String
        Public Property RemoteFileInfo As RemoteFileInfo
        Public Property LastError As Exception
        Public Property StatusMessage As String
        Public ReadOnly Property Segments As List(Of Segment)

        Public Event StateChanged As EventHandler
        Public Event SegmentStarting As EventHandler(Of SegmentEventArgs)
        Public Event SegmentStarted As EventHandler(Of SegmentEventArgs)
        Public Event SegmentStoped As EventHandler(Of SegmentEventArgs)
        Public Event SegmentFailed As EventHandler(Of SegmentEventArgs)
        Public Event RestartingSegment As EventHandler(Of SegmentEventArgs)
        ''' <summary>The remote file's information (size, ranges) has been read.</summary>
        Public Event InfoReceived As EventHandler
        ''' <summary>The download is about to end, well or with an error.</summary>
        Public Event Ending As EventHandler

        Public Property State As DownloaderState
            Get
                Return eState
            End Get
            Private Set(value As DownloaderState)
                If eState <> value Then
                    eState = value
                    RaiseEvent StateChanged(Me, EventArgs.Empty)
                End If
            End Set
        End Property

        ''' <summary>Percentage of the file transferred (0 while the size is unknown).</summary>
        Public ReadOnly Property Progress As Double
            Get
                Dim size As Long = FileSize
                Return If(size <= 0, 0R, Math.Min(100.0R, Transfered * 100.0R / size))
            End Get
        End Property

        Public ReadOnly Property FileSize As Long
            Get
                Return If(RemoteFileInfo Is Nothing, 0L, Math.Max(0L, RemoteFileInfo.FileSize))
            End Get
        End Property

        Public ReadOnly Property Transfered As Long
            Get
                SyncLock objLock
                    Return Segments.Sum(Function(s) s.Transfered)
                End SyncLock
            End Get
        End Property

        ''' <summary>Bytes a second since the download (re)started.</summary>
        Public ReadOnly Property Rate As Double
            Get
                If eState <> DownloaderState.Working Then Return 0
                Dim secs As Double = (DateTime.Now - dtWorkStart).TotalSeconds
                Return If(secs <= 0, 0, (Transfered - lStartTransfered) / secs)
            End Get
        End Property

        ''' <summary>Time left at the current rate.</summary>
        Public ReadOnly Property Left As TimeSpan
            Get
                Dim r As Double = Rate
                If r <= 0 OrElse FileSize <= 0 Then Return TimeSpan.Zero
                Return TimeSpan.FromSeconds((FileSize - Transfered) / r)
            End Get
        End Property

        Public Sub Start()
            SyncLock objLock
                If thWorker IsNot Nothing AndAlso thWorker.IsAlive Then Return
                If eState = DownloaderState.Ended Then Return
                boPauseRequested = False
                thWorker = New Thread(AddressOf priRun) With {.IsBackground = True, .Name = "MyDownloader"}
            End SyncLock
            thWorker.Start()
        End Sub

        ''' <summary>Asks the worker to stop after the current block; the state goes to Paused.</summary>
        Public Sub Pause()
            Dim worker As Thread
            SyncLock objLock
                worker = thWorker
                If worker Is Nothing OrElse Not worker.IsAlive Then
                    If eState <> DownloaderState.Ended AndAlso eState <> DownloaderState.EndedWithError Then State = DownloaderState.Paused
                    Return
                End If
                boPauseRequested = True
            End SyncLock
            State = DownloaderState.Pausing
        End Sub

        Private Sub priPrepare(ByVal provider As IProtocolProvider)
            State = DownloaderState.Preparing
            Dim s As Stream = Nothing
            RemoteFileInfo = provider.GetFileInfo(ResourceLocation, s)
            If s IsNot Nothing Then s.Dispose()
            RaiseEvent InfoReceived(Me, EventArgs.Empty)
            SyncLock objLock
                Segments.Clear()
                Dim size As Long = RemoteFileInfo.FileSize
                Dim count As Integer = If(RemoteFileInfo.AcceptRanges AndAlso size > 0, RequestedSegments, 1)
                Dim part As Long = If(size > 0, size \ count, 0L)
                For i As Integer = 0 To count - 1
                    Dim seg As New Segment() With {.Index = i, .InitialStartPosition = i * part}
                    seg.EndPosition = If(size <= 0, 0L, If(i = count - 1, size, (i + 1) * part))
                    Segments.Add(seg)
                Next
            End SyncLock
            Dim dir As String = Path.GetDirectoryName(Path.GetFullPath(LocalFile))
            If Not Directory.Exists(dir) Then Directory.CreateDirectory(dir)
            Using fs As New FileStream(LocalFile, FileMode.Create, FileAccess.Write)
                If RemoteFileInfo.FileSize > 0 Then fs.SetLength(RemoteFileInfo.FileSize)
            End Using
            State = DownloaderState.Prepared
        End Sub

        Private Sub priRun()
            Dim provider As IProtocolProvider = Nothing
            Try
                LastError = Nothing
                provider = ResourceLocation.GetProtocolProvider(Me)
                If RemoteFileInfo Is Nothing OrElse Segments.Count = 0 OrElse Not File.Exists(LocalFile) Then priPrepare(provider)
                lStartTransfered = Transfered
                dtWorkStart = DateTime.Now
                State = DownloaderState.Working
                ' In this stub, segments are copied one after another on this single worker
                ' thread, unlike MyDownloader, which runs each segment on its own thread so the
                ' ranges are fetched at the same time.
                For Each seg As Segment In Segments.ToArray()
                    If seg.EndPosition > 0 AndAlso seg.StartPosition >= seg.EndPosition Then Continue For
                    If Not priRunSegment(provider, seg) Then Exit For
                Next
                If boPauseRequested Then
                    State = DownloaderState.Paused
                ElseIf LastError IsNot Nothing Then
                    RaiseEvent Ending(Me, EventArgs.Empty)
                    State = DownloaderState.EndedWithError
                Else
                    StatusMessage = String.Empty
                    RaiseEvent Ending(Me, EventArgs.Empty)
                    State = DownloaderState.Ended
                End If
            Catch ex As Exception
                LastError = ex
                StatusMessage = ex.Message
                RaiseEvent Ending(Me, EventArgs.Empty)
                State = DownloaderState.EndedWithError
            Finally
                If provider IsNot Nothing Then provider.Finalize()
            End Try
            If eState = DownloaderState.Ended OrElse eState = DownloaderState.EndedWithError Then DownloadManager.Instance.OnDownloadEnded(Me)
        End Sub

        ''' <summary>Copies one range; on a failed read the range is tried once again from where it stopped.</summary>
        Private Function priRunSegment(ByVal provider As IProtocolProvider, ByVal seg As Segment) As Boolean
            Dim args As New SegmentEventArgs(Me, seg)
            RaiseEvent SegmentStarting(Me, args)
            For attempt As Integer = 0 To 1
                If attempt > 0 Then RaiseEvent RestartingSegment(Me, args)
                Try
                    seg.LastError = Nothing
                    Dim endPos As Long = If(seg.EndPosition > 0, seg.EndPosition - 1, 0L)
                    Using input As Stream = provider.CreateStream(ResourceLocation, seg.StartPosition, endPos)
                        RaiseEvent SegmentStarted(Me, args)
                        Using output As New FileStream(LocalFile, FileMode.OpenOrCreate, FileAccess.Write, FileShare.ReadWrite)
                            output.Position = seg.StartPosition
                            Dim buffer(8191) As Byte
                            Do
                                If boPauseRequested Then
                                    RaiseEvent SegmentStoped(Me, args)
                                    Return False
                                End If
                                Dim toRead As Integer = buffer.Length
                                If seg.EndPosition > 0 Then toRead = CInt(Math.Min(toRead, seg.EndPosition - seg.StartPosition))
                                If toRead <= 0 Then Exit Do
                                Dim read As Integer = input.Read(buffer, 0, toRead)
                                If read <= 0 Then Exit Do
                                output.Write(buffer, 0, read)
                                SyncLock objLock
                                    seg.Transfered += read
                                End SyncLock
                            Loop
                        End Using
                    End Using
                    RaiseEvent SegmentStoped(Me, args)
                    Return True
                Catch ex As Exception
                    seg.LastError = ex
                    LastError = ex
                    StatusMessage = ex.Message
                    RaiseEvent SegmentFailed(Me, args)
                End Try
            Next
            Return False
        End Function

    End Class

    ''' <summary>Providers by URL scheme; the default one serves any scheme WebRequest knows.</summary>
    Public NotInheritable Class ProtocolProviderFactory
        Private Shared ReadOnly dicProviders As New Dictionary(Of String, Type)(StringComparer.OrdinalIgnoreCase)

        Private Sub New()
        End Sub

        Public Shared Sub RegisterProtocolHandler(ByVal scheme As String, ByVal providerType As Type)
            SyncLock dicProviders
                dicProviders(scheme) = providerType
            End SyncLock
        End Sub

        Public Shared Function CreateProvider(ByVal url As String) As IProtocolProvider
            Dim u As Uri = Nothing
            Dim t As Type = Nothing
            If Uri.TryCreate(url, UriKind.Absolute, u) Then
                SyncLock dicProviders
                    dicProviders.TryGetValue(u.Scheme, t)
                End SyncLock
            End If
            If t Is Nothing Then Return New MyDownloader.Extension.Protocols.HttpFtpProtocolProvider()
            Return CType(Activator.CreateInstance(t), IProtocolProvider)
        End Function
    End Class

    Public Class UploaderEventArgs
        Inherits EventArgs
        Public Sub New(ByVal u As Uploader)
            Uploader = u
        End Sub
        Public ReadOnly Property Uploader As Uploader
    End Class

    Public Class UploaderSegmentEventArgs
        Inherits EventArgs
        Public Sub New(ByVal u As Uploader, ByVal s As Segment)
            Uploader = u
            Segment = s
        End Sub
        Public ReadOnly Property Uploader As Uploader
        Public ReadOnly Property Segment As Segment
    End Class

    ''' <summary>
    ''' Sends LocalFile to ResourceLocation (http or ftp upload through WebClient), in one segment, on
    ''' a worker thread; Pause stops it, and Start sends the file again from its beginning.
    ''' </summary>
    Public Class Uploader

        Private ReadOnly objLock As New Object()
        Private eState As DownloaderState = DownloaderState.NeedToPrepare
        Private wcCurrent As WebClient
        Private boPauseRequested As Boolean
        Private dtWorkStart As DateTime

        Public Sub New(ByVal rl As ResourceLocation, ByVal localFile As String)
            ResourceLocation = rl
            Me.LocalFile = localFile
            CreatedDateTime = DateTime.Now
            Segments = New List(Of Segment) From {New Segment() With {.Index = 0}}
        End Sub

        Public Property ResourceLocation As ResourceLocation
        Public Property LocalFile As String
        Public Property CreatedDateTime As DateTime
        Public Property TaskDescription As String
        Public Property LastError As Exception
        Public Property StatusMessage As String
        ''' <summary>An upload reads no remote file: always Nothing.</summary>
        Public Property RemoteFileInfo As RemoteFileInfo
        Public ReadOnly Property Segments As List(Of Segment)

        Public Event StateChanged As EventHandler
        ''' <summary>The size of the local file has been read.</summary>
        Public Event InfoReceived As EventHandler
        ''' <summary>The upload is about to end, well or with an error.</summary>
        Public Event Ending As EventHandler
        Public Event SegmentStarting As EventHandler(Of UploaderSegmentEventArgs)
        Public Event SegmentStarted As EventHandler(Of UploaderSegmentEventArgs)
        Public Event SegmentStoped As EventHandler(Of UploaderSegmentEventArgs)
        Public Event SegmentFailed As EventHandler(Of UploaderSegmentEventArgs)
        ''' <summary>Raised when a paused upload is started again (it restarts from the beginning).</summary>
        Public Event RestartingSegment As EventHandler(Of UploaderSegmentEventArgs)

        Public Property State As DownloaderState
            Get
                Return eState
            End Get
            Private Set(value As DownloaderState)
                If eState <> value Then
                    eState = value
                    RaiseEvent StateChanged(Me, EventArgs.Empty)
                End If
            End Set
        End Property

        ''' <summary>Size of the file to send.</summary>
        Public ReadOnly Property LocalFileSize As Long
            Get
                Try
                    Return If(File.Exists(LocalFile), New FileInfo(LocalFile).Length, 0L)
                Catch ex As IOException
                    Return 0L
                End Try
            End Get
        End Property

        Public ReadOnly Property Transfered As Long
            Get
                Return Segments(0).Transfered
            End Get
        End Property

        Public ReadOnly Property Progress As Double
            Get
                Dim size As Long = LocalFileSize
                Return If(size <= 0, 0R, Math.Min(100.0R, Transfered * 100.0R / size))
            End Get
        End Property

        ''' <summary>Bytes a second since the upload started.</summary>
        Public ReadOnly Property Rate As Double
            Get
                If eState <> DownloaderState.Working Then Return 0
                Dim secs As Double = (DateTime.Now - dtWorkStart).TotalSeconds
                Return If(secs <= 0, 0, Transfered / secs)
            End Get
        End Property

        Public ReadOnly Property Left As TimeSpan
            Get
                Dim r As Double = Rate
                If r <= 0 Then Return TimeSpan.Zero
                Return TimeSpan.FromSeconds(Math.Max(0L, LocalFileSize - Transfered) / r)
            End Get
        End Property

        Public Sub Start()
            SyncLock objLock
                If eState = DownloaderState.Working OrElse eState = DownloaderState.Pausing Then Return
                boPauseRequested = False
            End SyncLock
            Dim th As New Thread(AddressOf priRun) With {.IsBackground = True, .Name = "MyDownloader upload"}
            th.Start()
        End Sub

        ''' <summary>Stops the upload under way; the state goes to Paused.</summary>
        Public Sub Pause()
            Dim wc As WebClient
            SyncLock objLock
                wc = wcCurrent
                If wc Is Nothing Then
                    If eState <> DownloaderState.Ended AndAlso eState <> DownloaderState.EndedWithError Then State = DownloaderState.Paused
                    Return
                End If
                boPauseRequested = True
            End SyncLock
            State = DownloaderState.Pausing
            wc.CancelAsync()
        End Sub

        Private Sub priRun()
            Dim seg As Segment = Segments(0)
            Dim args As New UploaderSegmentEventArgs(Me, seg)
            If seg.Transfered > 0 OrElse eState = DownloaderState.Paused Then RaiseEvent RestartingSegment(Me, args)
            seg.Transfered = 0
            seg.EndPosition = LocalFileSize
            RaiseEvent InfoReceived(Me, EventArgs.Empty)
            RaiseEvent SegmentStarting(Me, args)
            Dim evDone As New ManualResetEvent(False)
            Dim exResult As Exception = Nothing
            Dim boCancelled As Boolean = False
            Try
                LastError = Nothing
                StatusMessage = String.Empty
                dtWorkStart = DateTime.Now
                State = DownloaderState.Working
                Using wc As New WebClient()
                    If ResourceLocation.Authenticate AndAlso Not String.IsNullOrEmpty(ResourceLocation.Login) Then
                        wc.Credentials = New NetworkCredential(ResourceLocation.Login, ResourceLocation.Password)
                    End If
                    AddHandler wc.UploadProgressChanged, Sub(sender As Object, e As UploadProgressChangedEventArgs) seg.Transfered = e.BytesSent
                    AddHandler wc.UploadFileCompleted, Sub(sender As Object, e As UploadFileCompletedEventArgs)
                                                           exResult = e.Error
                                                           boCancelled = e.Cancelled
                                                           evDone.Set()
                                                       End Sub
                    SyncLock objLock
                        wcCurrent = wc
                    End SyncLock
                    RaiseEvent SegmentStarted(Me, args)
                    wc.UploadFileAsync(New Uri(ResourceLocation.URL), LocalFile)
                    evDone.WaitOne()
                    SyncLock objLock
                        wcCurrent = Nothing
                    End SyncLock
                End Using
            Catch ex As Exception
                exResult = ex
            End Try
            If boCancelled OrElse boPauseRequested Then
                RaiseEvent SegmentStoped(Me, args)
                State = DownloaderState.Paused
                Return
            End If
            If exResult Is Nothing Then
                seg.Transfered = LocalFileSize
                RaiseEvent SegmentStoped(Me, args)
                RaiseEvent Ending(Me, EventArgs.Empty)
                State = DownloaderState.Ended
            Else
                LastError = exResult
                seg.LastError = exResult
                StatusMessage = exResult.Message
                RaiseEvent SegmentFailed(Me, args)
                RaiseEvent Ending(Me, EventArgs.Empty)
                State = DownloaderState.EndedWithError
            End If
            DownloadManager.Instance.OnUploadEnded(Me)
        End Sub

    End Class

    ''' <summary>The list of downloads of the program.</summary>
    Public Class DownloadManager

        Private Shared ReadOnly cInstance As New DownloadManager()
        Private ReadOnly lisDownloads As New List(Of Downloader)()

        Public Shared ReadOnly Property Instance As DownloadManager
            Get
                Return cInstance
            End Get
        End Property

        Public ReadOnly Property Downloads As List(Of Downloader)
            Get
                Return lisDownloads
            End Get
        End Property

        Public Event DownloadAdded As EventHandler(Of DownloaderEventArgs)
        Public Event DownloadRemoved As EventHandler(Of DownloaderEventArgs)
        Public Event UploadAdded As EventHandler(Of UploaderEventArgs)
        Public Event UploadRemoved As EventHandler(Of UploaderEventArgs)
        Public Event UploadEnded As EventHandler(Of UploaderEventArgs)
        ''' <summary>A download has ended, well or with an error.</summary>
        Public Event DownloadEnded As EventHandler(Of DownloaderEventArgs)

        Friend Sub OnDownloadEnded(ByVal d As Downloader)
            RaiseEvent DownloadEnded(Me, New DownloaderEventArgs(d))
        End Sub

        ''' <summary>Pauses every download and upload under way.</summary>
        Public Sub PauseAll()
            Dim arrDownloads As Downloader()
            SyncLock lisDownloads
                arrDownloads = lisDownloads.ToArray()
            End SyncLock
            For Each d As Downloader In arrDownloads
                If d.State = DownloaderState.Working OrElse d.State = DownloaderState.Preparing Then d.Pause()
            Next
            Dim arrUploads As Uploader()
            SyncLock lisUploads
                arrUploads = lisUploads.ToArray()
            End SyncLock
            For Each u As Uploader In arrUploads
                If u.State = DownloaderState.Working Then u.Pause()
            Next
        End Sub

        Private ReadOnly lisUploads As New List(Of Uploader)()

        Public ReadOnly Property Uploads As List(Of Uploader)
            Get
                Return lisUploads
            End Get
        End Property

        ''' <summary>Adds an upload of localFile to rl (uploads go in one piece).</summary>
        Public Function Add(ByVal rl As ResourceLocation, ByVal localFile As String, ByVal segments As Integer, ByVal autoStart As Boolean) As Uploader
            Dim u As New Uploader(rl, localFile)
            SyncLock lisUploads
                lisUploads.Add(u)
            End SyncLock
            RaiseEvent UploadAdded(Me, New UploaderEventArgs(u))
            If autoStart Then u.Start()
            Return u
        End Function

        Public Sub RemoveUpload(ByVal u As Uploader)
            Dim removed As Boolean
            SyncLock lisUploads
                removed = lisUploads.Remove(u)
            End SyncLock
            If removed Then RaiseEvent UploadRemoved(Me, New UploaderEventArgs(u))
        End Sub

        Friend Sub OnUploadEnded(ByVal u As Uploader)
            RaiseEvent UploadEnded(Me, New UploaderEventArgs(u))
        End Sub

        Public Function Add(ByVal rl As ResourceLocation, ByVal mirrors As ResourceLocation(), ByVal localFile As String, ByVal segments As Integer, ByVal autoStart As Boolean) As Downloader
            Dim d As New Downloader(rl, mirrors, localFile, segments)
            Add(d, autoStart)
            Return d
        End Function

        Public Sub Add(ByVal d As Downloader, ByVal autoStart As Boolean)
            SyncLock lisDownloads
                lisDownloads.Add(d)
            End SyncLock
            RaiseEvent DownloadAdded(Me, New DownloaderEventArgs(d))
            If autoStart Then d.Start()
        End Sub

        Public Sub RemoveDownload(ByVal d As Downloader)
            If d Is Nothing Then Return
            If d.State = DownloaderState.Working Then d.Pause()
            Dim removed As Boolean
            SyncLock lisDownloads
                removed = lisDownloads.Remove(d)
            End SyncLock
            If removed Then RaiseEvent DownloadRemoved(Me, New DownloaderEventArgs(d))
        End Sub

    End Class

End Namespace
