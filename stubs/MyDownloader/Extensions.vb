' Stand-in for MyDownloader: a small working replacement written for this project.
Imports System.IO
Imports System.Net
Imports System.Xml.Linq
Imports MyDownloader.Core

Namespace MyDownloader.Core.Extensions

    ''' <summary>A piece that plugs into the host application (IApp.Extensions).</summary>
    Public Interface IExtension
        ReadOnly Property Name As String
    End Interface

    ''' <summary>An extension that the host initializes at start (IApp.Start).</summary>
    Public Interface IInitializable
        Sub Init()
    End Interface

    ''' <summary>The downloader's own settings as an extension: segments and retries of new downloads.</summary>
    Public Class CoreExtention
        Implements MyDownloader.Core.Extensions.IExtension

        Public ReadOnly Property Name As String Implements MyDownloader.Core.Extensions.IExtension.Name
            Get
                Return "Core"
            End Get
        End Property

        Public Property MaxSegments As Integer = 5
        Public Property MaxRetries As Integer = 1
    End Class

End Namespace

Namespace MyDownloader.App

    ''' <summary>Keeps the host application that the extensions talk to.</summary>
    Public NotInheritable Class AppManager
        Private Shared ReadOnly cInstance As New AppManager()

        Private Sub New()
        End Sub

        Public Shared ReadOnly Property Instance As AppManager
            Get
                Return cInstance
            End Get
        End Property

        Public ReadOnly Property Application As IApp

        Public Sub Initialize(ByVal app As IApp)
            _Application = app
        End Sub
    End Class

    ''' <summary>The host application of the downloader.</summary>
    Public Interface IApp
        ReadOnly Property Extensions As List(Of MyDownloader.Core.Extensions.IExtension)
        Function GetExtensionByType(ByVal typeKey As Type) As MyDownloader.Core.Extensions.IExtension
        ReadOnly Property MainForm As System.Windows.Forms.Form
        ReadOnly Property NotifyIcon As System.Windows.Forms.NotifyIcon
        Function Start(ByVal args As String()) As Boolean
        Function WindowsFormApplicationLoop() As Boolean
    End Interface

End Namespace

Namespace MyDownloader.Extension.Protocols

    ''' <summary>Builds the web request for a resource, with its credentials.</summary>
    Public MustInherit Class BaseProtocolProvider

        Protected Overridable Function GetRequest(ByVal rl As ResourceLocation) As WebRequest
            Dim request As WebRequest = WebRequest.Create(rl.URL)
            If rl.Authenticate AndAlso Not String.IsNullOrEmpty(rl.Login) Then
                request.Credentials = New NetworkCredential(rl.Login, rl.Password)
            End If
            Return request
        End Function

    End Class

    ''' <summary>Registers the http, https, ftp and file providers when the host initializes it.</summary>
    Public Class HttpFtpProtocolExtension
        Implements MyDownloader.Core.Extensions.IExtension, MyDownloader.Core.Extensions.IInitializable

        Public ReadOnly Property Name As String Implements MyDownloader.Core.Extensions.IExtension.Name
            Get
                Return "HTTP/FTP"
            End Get
        End Property

        Public Sub Init() Implements MyDownloader.Core.Extensions.IInitializable.Init
            For Each scheme As String In New String() {"http", "https", "ftp", "file"}
                ProtocolProviderFactory.RegisterProtocolHandler(scheme, GetType(HttpFtpProtocolProvider))
            Next
        End Sub
    End Class

    ''' <summary>The default provider: any URL that WebRequest serves (http, https, ftp, file).</summary>
    Public Class HttpFtpProtocolProvider
        Inherits BaseProtocolProvider
        Implements IProtocolProvider

        Public Sub Initialize(ByVal downloader As Downloader) Implements IProtocolProvider.Initialize
        End Sub

        Public Sub Initialize(ByVal uploader As Uploader) Implements IProtocolProvider.Initialize
        End Sub

        Public Sub FinalizeProvider() Implements IProtocolProvider.Finalize
        End Sub

        Public Function CreateStream(ByVal rl As ResourceLocation, ByVal initialPosition As Long, ByVal endPosition As Long) As Stream Implements IProtocolProvider.CreateStream
            Dim request As WebRequest = GetRequest(rl)
            Dim http As HttpWebRequest = TryCast(request, HttpWebRequest)
            If http IsNot Nothing AndAlso initialPosition > 0 Then
                If endPosition > 0 Then http.AddRange(initialPosition, endPosition) Else http.AddRange(initialPosition)
            End If
            Dim ftp As FtpWebRequest = TryCast(request, FtpWebRequest)
            If ftp IsNot Nothing Then ftp.ContentOffset = initialPosition
            Dim s As Stream = request.GetResponse().GetResponseStream()
            If http Is Nothing AndAlso ftp Is Nothing AndAlso initialPosition > 0 Then
                ' file: URLs give the whole file; skip to the range start.
                Dim skip(8191) As Byte
                Dim left As Long = initialPosition
                While left > 0
                    Dim n As Integer = s.Read(skip, 0, CInt(Math.Min(skip.Length, left)))
                    If n <= 0 Then Exit While
                    left -= n
                End While
            End If
            Return s
        End Function

        Public Function GetFileInfo(ByVal rl As ResourceLocation, ByRef stream As Stream) As RemoteFileInfo Implements IProtocolProvider.GetFileInfo
            Dim response As WebResponse = GetRequest(rl).GetResponse()
            Dim fi As New RemoteFileInfo() With {.MimeType = response.ContentType, .FileSize = response.ContentLength}
            Dim http As HttpWebResponse = TryCast(response, HttpWebResponse)
            If http IsNot Nothing Then
                fi.LastModified = http.LastModified
                fi.AcceptRanges = String.Compare(http.Headers("Accept-Ranges"), "bytes", True) = 0
            Else
                fi.LastModified = DateTime.Now
                fi.AcceptRanges = True
            End If
            stream = response.GetResponseStream()
            Return fi
        End Function

    End Class

End Namespace

Namespace MyDownloader.Extension.PersistedList

    ''' <summary>
    ''' Keeps the download list in a file, so a download left unfinished is found again (and can be
    ''' resumed) at the next start. While PauseSaving is set, changes are not written.
    ''' </summary>
    Public Class PersistedDownLoadListExtension
        Implements MyDownloader.Core.Extensions.IExtension

        Private ReadOnly sFile As String

        Public Sub New()
            Me.New(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "MyDownloader", "downloads.xml"))
        End Sub

        Public Sub New(ByVal listFile As String)
            sFile = listFile
            Load()
            AddHandler DownloadManager.Instance.DownloadAdded, AddressOf priChanged
            AddHandler DownloadManager.Instance.DownloadRemoved, AddressOf priChanged
        End Sub

        Public ReadOnly Property Name As String Implements MyDownloader.Core.Extensions.IExtension.Name
            Get
                Return "Persisted Download List"
            End Get
        End Property

        Public Property PauseSaving As Boolean

        Private Sub priChanged(ByVal sender As Object, ByVal e As DownloaderEventArgs)
            AddHandler e.Downloader.StateChanged, AddressOf priStateChanged
            Save()
        End Sub

        Private Sub priStateChanged(ByVal sender As Object, ByVal e As EventArgs)
            Dim d As Downloader = CType(sender, Downloader)
            If d.State = DownloaderState.Paused OrElse d.State = DownloaderState.Ended OrElse d.State = DownloaderState.EndedWithError Then Save()
        End Sub

        Public Sub Save()
            If PauseSaving Then Return
            Try
                Dim root As New XElement("Downloads")
                For Each d As Downloader In DownloadManager.Instance.Downloads.ToArray()
                    Dim x As New XElement("Download",
                        New XAttribute("URL", If(d.ResourceLocation.URL, String.Empty)),
                        New XAttribute("Authenticate", d.ResourceLocation.Authenticate),
                        New XAttribute("Login", If(d.ResourceLocation.Login, String.Empty)),
                        New XAttribute("ProtocolProviderType", If(d.ResourceLocation.ProtocolProviderType, String.Empty)),
                        New XAttribute("LocalFile", If(d.LocalFile, String.Empty)),
                        New XAttribute("Segments", d.RequestedSegments),
                        New XAttribute("Created", d.CreatedDateTime.ToString("o")),
                        New XAttribute("Task", If(d.TaskDescription, String.Empty)),
                        New XAttribute("State", d.State.ToString()))
                    root.Add(x)
                Next
                Directory.CreateDirectory(Path.GetDirectoryName(sFile))
                root.Save(sFile)
            Catch ex As IOException
            Catch ex As UnauthorizedAccessException
            End Try
        End Sub

        ''' <summary>Reads the list back; unfinished downloads come back paused, to be started again.</summary>
        Private Sub Load()
            If Not File.Exists(sFile) Then Return
            Try
                For Each x As XElement In XElement.Load(sFile).Elements("Download")
                    Dim rl As New ResourceLocation() With {
                        .URL = CStr(x.Attribute("URL")),
                        .Authenticate = CBool(x.Attribute("Authenticate")),
                        .Login = CStr(x.Attribute("Login")),
                        .ProtocolProviderType = CStr(x.Attribute("ProtocolProviderType"))}
                    Dim d As New Downloader(rl, Nothing, CStr(x.Attribute("LocalFile")), CInt(x.Attribute("Segments")))
                    d.CreatedDateTime = DateTime.Parse(CStr(x.Attribute("Created")), Nothing, Globalization.DateTimeStyles.RoundtripKind)
                    d.TaskDescription = CStr(x.Attribute("Task"))
                    DownloadManager.Instance.Downloads.Add(d)
                    AddHandler d.StateChanged, AddressOf priStateChanged
                Next
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is Xml.XmlException OrElse TypeOf ex Is FormatException
            End Try
        End Sub

    End Class

    ''' <summary>Keeps the upload list in a file, as PersistedDownLoadListExtension does for downloads.</summary>
    Public Class PersistedUploadListExtension
        Implements MyDownloader.Core.Extensions.IExtension

        Private ReadOnly sFile As String

        Public Sub New()
            sFile = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "MyDownloader", "uploads.xml")
            AddHandler DownloadManager.Instance.UploadAdded, AddressOf priChanged
            AddHandler DownloadManager.Instance.UploadRemoved, AddressOf priChanged
            AddHandler DownloadManager.Instance.UploadEnded, AddressOf priChanged
        End Sub

        Public ReadOnly Property Name As String Implements MyDownloader.Core.Extensions.IExtension.Name
            Get
                Return "Persisted Upload List"
            End Get
        End Property

        Public Property PauseSaving As Boolean

        Private Sub priChanged(ByVal sender As Object, ByVal e As UploaderEventArgs)
            Save()
        End Sub

        Public Sub Save()
            If PauseSaving Then Return
            Try
                Dim root As New XElement("Uploads")
                For Each u As Uploader In DownloadManager.Instance.Uploads.ToArray()
                    root.Add(New XElement("Upload",
                        New XAttribute("URL", If(u.ResourceLocation.URL, String.Empty)),
                        New XAttribute("LocalFile", If(u.LocalFile, String.Empty)),
                        New XAttribute("Created", u.CreatedDateTime.ToString("o")),
                        New XAttribute("State", u.State.ToString())))
                Next
                Directory.CreateDirectory(Path.GetDirectoryName(sFile))
                root.Save(sFile)
            Catch ex As IOException
            Catch ex As UnauthorizedAccessException
            End Try
        End Sub

    End Class

End Namespace
