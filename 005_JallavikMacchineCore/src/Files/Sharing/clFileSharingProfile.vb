' Describes one file-sharing profile loaded from a DataRow and uses it to queue uploads and
' downloads with the MyDownloader core DownloadManager. Sync must run first: it binds the row that
' several properties read and write live, and copies the other settings into private fields.
' AppendUpload and AppendDownload check what the profile allows, get credentials through
' priRetrieveCredentials, build the remote URL, add a task to the manager, and then either start
' it or park it in WaitingTask when MaxTransfers is reached. A one-shot handler on the manager's
' ended event reports back to the caller, removes the task, decrements CurrentTransfers and calls
' priProcessQueue to start parked tasks. Started uploads are appended by AppendSharingList to a
' newline-separated list stored in UtenteConfigurazione.
Imports Jallavik.Framework
Imports Jallavik.Framework.Files
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Users
Imports System.ComponentModel
Imports Jallavik.Framework.UI
Imports System.Windows.Forms
Imports Jallavik.Framework.DB.Exceptions
Imports System.Data.SqlClient

Namespace Files.Sharing

    ''' <summary>
    ''' Rappresenta un profilo di condivisione file 
    ''' </summary>
    Public Class clFileSharingProfile

        ''' <summary>
        ''' Copied from the "flEnabled" column by Sync; unlike the row-backed properties, later
        ''' writes stay in this field and never reach the row.
        ''' </summary>
        Private boEnabled As Boolean = False

        Public Property Enabled() As Boolean
            Get
                ' Without a synced row the profile reports disabled, whatever value was stored in
                ' the field.
                If rowCurrent Is Nothing Then
                    Return False
                End If
                Return boEnabled
            End Get
            Set(ByVal value As Boolean)
                boEnabled = value
            End Set
        End Property

        ''' <summary>
        ''' Set only by Sync from the "ProfileType" column, defaulting to enProfileType.Generico
        ''' when the column is null.
        ''' </summary>
        Private iProfileType As enProfileType
        Public Property ProfileType() As enProfileType
            Get
                Return iProfileType
            End Get
            Set(ByVal iValue As enProfileType)
                iProfileType = iValue
            End Set
        End Property

        Private iProtocol As enProtocol
        Public Property Protocol() As enProtocol
            Get
                Return iProtocol
            End Get
            Set(ByVal iValue As enProtocol)
                iProtocol = iValue
            End Set
        End Property

        ''' <summary>
        ''' Row-backed property: the getter returns Guid.Empty when there is no row or the column is
        ''' null, and the setter writes into the bound row, so assignments made before Sync are
        ''' silently dropped.
        ''' </summary>
        Public Property GUIDP_Utente() As Guid
            Get
                If rowCurrent IsNot Nothing Then
                    If rowCurrent.IsNull("GUIDP_Utente") = False Then
                        Return rowCurrent("GUIDP_Utente")
                    Else
                        Return Guid.Empty
                    End If
                Else
                    Return Guid.Empty
                End If
            End Get
            Set(ByVal value As Guid)
                If rowCurrent IsNot Nothing Then
                    rowCurrent("GUIDP_Utente") = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Row-backed code of the profile, used in failure events and as the first part of the
        ''' ToString text; empty when unsynced or null.
        ''' </summary>
        Public Property CI() As String
            Get
                If rowCurrent IsNot Nothing Then
                    If rowCurrent.IsNull("CI") = False Then
                        Return rowCurrent("CI").ToString
                    Else
                        Return String.Empty
                    End If
                Else
                    Return String.Empty
                End If
            End Get
            Set(ByVal value As String)
                If rowCurrent IsNot Nothing Then
                    rowCurrent("CI") = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Row-backed like CI, with the same empty-string fallback.
        ''' </summary>
        Public Property DS() As String
            Get
                If rowCurrent IsNot Nothing Then
                    If rowCurrent.IsNull("DS") = False Then
                        Return rowCurrent("DS").ToString
                    Else
                        Return String.Empty
                    End If
                Else
                    Return String.Empty
                End If
            End Get
            Set(ByVal value As String)
                If rowCurrent IsNot Nothing Then
                    rowCurrent("DS") = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Host part of every remote URL, placed between the scheme and the optional port; read
        ''' live from the bound row.
        ''' </summary>
        Public Property Server() As String
            Get
                If rowCurrent IsNot Nothing Then
                    If rowCurrent.IsNull("Server") = False Then
                        Return rowCurrent("Server").ToString
                    Else
                        Return String.Empty
                    End If
                Else
                    Return String.Empty
                End If
            End Get
            Set(ByVal value As String)
                If rowCurrent IsNot Nothing Then
                    rowCurrent("Server") = value
                End If
            End Set
        End Property

        Private iPort As Integer
        Public Property Port() As Integer
            Get
                Return iPort
            End Get
            Set(ByVal iValue As Integer)
                iPort = iValue
            End Set
        End Property

        ''' <summary>
        ''' Decides which branch of priRetrieveCredentials runs and whether Sync loads the stored
        ''' username and password.
        ''' </summary>
        Private iLogin As enLoginType
        Public Property Login() As enLoginType
            Get
                Return iLogin
            End Get
            Set(ByVal iValue As enLoginType)
                iLogin = iValue
            End Set
        End Property


        ''' <summary>
        ''' Filled by Sync only when Login is CredentialsEmbedded; for every other login type Sync
        ''' clears it to an empty string.
        ''' </summary>
        Private sUserName As String = String.Empty
        Public Property Username() As String
            Get
                Return sUserName
            End Get
            Set(ByVal sValue As String)
                sUserName = sValue
            End Set
        End Property


        ''' <summary>
        ''' Same rule as Username: loaded from the row only for CredentialsEmbedded and passed to
        ''' the resource location by priRetrieveCredentials.
        ''' </summary>
        Private sPassword As String = String.Empty
        Public Property Password() As String
            Get
                Return sPassword
            End Get
            Set(ByVal sValue As String)
                sPassword = sValue
            End Set
        End Property

        ''' <summary>
        ''' Folder inserted between the host and the GUID-based file name; an empty value puts files
        ''' at "/", otherwise the path becomes "/" &amp; RemotePath &amp; "/".
        ''' </summary>
        Public Property RemotePath() As String
            Get
                If rowCurrent IsNot Nothing Then
                    If rowCurrent.IsNull("RemotePath") = False Then
                        Return rowCurrent("RemotePath").ToString
                    Else
                        Return String.Empty
                    End If
                Else
                    Return String.Empty
                End If
            End Get
            Set(ByVal value As String)
                If rowCurrent IsNot Nothing Then
                    rowCurrent("RemotePath") = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Read live from the row; -1 when null or unsynced. Only a value above zero limits
        ''' concurrency, so -1 or 0 makes every new task start immediately.
        ''' </summary>
        Public Property MaxTransfers() As Integer
            Get
                If rowCurrent IsNot Nothing Then
                    If rowCurrent.IsNull("MaxTransfers") = False Then
                        Return rowCurrent("MaxTransfers")
                    Else
                        Return -1
                    End If
                Else
                    Return -1
                End If
            End Get
            Set(ByVal value As Integer)
                If rowCurrent IsNot Nothing Then
                    rowCurrent("MaxTransfers") = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Count of tasks this profile has started and not yet seen end; incremented on each Start
        ''' and decremented by the completion handlers, and compared against MaxTransfers to decide
        ''' between starting and queuing.
        ''' </summary>
        Private iCurrentTransfers As Integer
        Public Property CurrentTransfers() As Integer
            Get
                Return iCurrentTransfers
            End Get
            Private Set(ByVal value As Integer)
                iCurrentTransfers = value
            End Set
        End Property

        ''' <summary>
        ''' Number of segments passed to the manager for downloads; uploads always use 1.
        ''' </summary>
        Public Property MaxChunks() As Integer
            Get
                If rowCurrent IsNot Nothing Then
                    If rowCurrent.IsNull("MaxChunks") = False Then
                        Return rowCurrent("MaxChunks")
                    Else
                        ' A synced row with a null column yields 5 segments, whereas no row at all
                        ' yields -1.
                        Return 5
                    End If
                Else
                    Return -1
                End If
            End Get
            Set(ByVal value As Integer)
                If rowCurrent IsNot Nothing Then
                    rowCurrent("MaxChunks") = value
                End If
            End Set
        End Property


        ''' <summary>
        ''' Copied by Sync and selects which upload limits Sync reads: 1 reads only UploadMaxSize, 2
        ''' reads both sizes, any other value resets both to -1.
        ''' </summary>
        Private iflLimits As Integer = 0
        Public Property flLimits() As Integer
            Get
                Return iflLimits
            End Get
            Set(ByVal iValue As Integer)
                iflLimits = iValue
            End Set
        End Property

        ''' <summary>
        ''' Loaded by Sync only when flLimits is 2; -1 otherwise.
        ''' </summary>
        Private iUploadMaxPreviewSize As Integer = -1
        Public Property UploadMaxPreviewSize() As Integer
            Get
                Return iUploadMaxPreviewSize
            End Get
            Set(ByVal iValue As Integer)
                iUploadMaxPreviewSize = iValue
            End Set
        End Property

        ''' <summary>
        ''' Three-way meaning used by CanUpload and AppendUpload: 0 disables uploads, any negative
        ''' value means no size limit, a positive value is a strict upper bound on the file length
        ''' in bytes.
        ''' </summary>
        Private iUploadMaxSize As Integer = -1
        Public Property UploadMaxSize() As Integer
            Get
                Return iUploadMaxSize
            End Get
            Set(ByVal iValue As Integer)
                iUploadMaxSize = iValue
            End Set
        End Property

        ''' <summary>
        ''' Holds Uploader and Downloader tasks that were added to the manager but not started
        ''' because MaxTransfers was reached; consumed in FIFO order by priProcessQueue.
        ''' </summary>
        Private quWaitingTasks As Queue(Of Object)
        Public ReadOnly Property WaitingTask() As Queue(Of Object)
            Get
                If quWaitingTasks Is Nothing Then
                    ' Created on first access; 15 is only the initial capacity, the queue grows
                    ' beyond it.
                    quWaitingTasks = New Queue(Of Object)(15)
                End If
                Return quWaitingTasks
            End Get
        End Property

        Public ReadOnly Property CanUpload() As Boolean
            Get
                ' True when either upload flag is set and UploadMaxSize is not 0, so a profile
                ' with a size of 0 refuses uploads even if its protocol allows them.
                Return ((Me.Protocol And enProtocol.FtpUpload) = enProtocol.FtpUpload Or (Me.Protocol And enProtocol.WebUpload) = enProtocol.WebUpload) And Me.UploadMaxSize <> 0
            End Get
        End Property

        Public ReadOnly Property CanDownload() As Boolean
            Get
                ' Only the protocol flags matter here; no size limit applies to downloads.
                Return ((Me.Protocol And enProtocol.FtpDownload) = enProtocol.FtpDownload Or (Me.Protocol And enProtocol.WebDownload) = enProtocol.WebDownload)
            End Get
        End Property

        ''' <summary>
        ''' La stringa descrittiva del profilo di sharing
        ''' </summary>
        Private sToString As String = String.Empty
        ''' <summary>
        ''' Returns the text cached by priSetToString; if that text is still empty the base type
        ''' name is cached instead and kept until a later Sync rebuilds it.
        ''' </summary>
        Public Overrides Function ToString() As String
            If sToString = String.Empty Then
                sToString = MyBase.ToString()
            End If
            Return sToString
        End Function


        ''' <summary>
        ''' The row bound by Sync; every row-backed property reads and writes this same DataRow, so
        ''' changes made through the profile are visible to whoever owns the row.
        ''' </summary>
        Private rowCurrent As DataRow = Nothing
        ''' <summary>
        ''' Inizializza le proprietà corrette sulla base della datarow
        ''' </summary>
        ''' <param name="row">La datarow contenente i dati</param>
        Public Function Sync(ByVal row As DataRow) As Boolean
            Dim boRet As Boolean = False
            ' A Nothing row returns False and leaves the previous binding and field values
            ' untouched.
            If row IsNot Nothing Then
                Me.rowCurrent = row

                ' Each column is read with a null check and a fallback, so a row missing a value
                ' still produces a usable profile.
                Enabled = If(rowCurrent.IsNull("flEnabled") = False, rowCurrent("flEnabled"), False)

                ProfileType = If(rowCurrent.IsNull("ProfileType") = False, rowCurrent("ProfileType"), enProfileType.Generico)

                Protocol = If(rowCurrent.IsNull("Protocol") = False, rowCurrent("Protocol"), enProtocol.None)

                Login = If(rowCurrent.IsNull("Login") = False, rowCurrent("Login"), enLoginType.None)


                ' The IsNumeric test keeps a non-numeric value from being converted; such a port
                ' is treated like a missing one.
                Port = If(rowCurrent.IsNull("Port") = False, If(IsNumeric(rowCurrent("Port")), rowCurrent("Port"), -1), -1)

                ' Login must be assigned before this test, which is why it is read from the row
                ' first.
                If Me.Login = enLoginType.CredentialsEmbedded Then
                    Username = If(rowCurrent.IsNull("Username") = False, rowCurrent("Username"), String.Empty)
                    Password = If(rowCurrent.IsNull("Password") = False, rowCurrent("Password"), String.Empty)
                Else
                    Username = String.Empty
                    Password = String.Empty
                End If

                flLimits = If(rowCurrent.IsNull("flLimits") = False, rowCurrent("flLimits"), 0)
                ' With flLimits 1 or 2, a null or non-numeric UploadMaxSize column leaves
                ' UploadMaxSize at the value it already had (-1 on a new instance, or the value of
                ' an earlier Sync).
                If flLimits = 1 Then
                    UploadMaxPreviewSize = -1
                    If rowCurrent.IsNull("UploadMaxSize") = False AndAlso IsNumeric(rowCurrent("UploadMaxSize")) Then
                        UploadMaxSize = rowCurrent("UploadMaxSize")
                    End If
                ElseIf flLimits = 2 Then
                    ' The preview size is loaded only in this branch; the generic branch below
                    ' resets both limits.
                    If rowCurrent.IsNull("UploadMaxPreviewSize") = False AndAlso IsNumeric(rowCurrent("UploadMaxPreviewSize")) Then
                        UploadMaxPreviewSize = rowCurrent("UploadMaxPreviewSize")
                    End If
                    If rowCurrent.IsNull("UploadMaxSize") = False AndAlso IsNumeric(rowCurrent("UploadMaxSize")) Then
                        UploadMaxSize = rowCurrent("UploadMaxSize")
                    End If
                Else
                    UploadMaxPreviewSize = -1
                    UploadMaxSize = -1
                End If

                ' Rebuilds the display text now that CI, ProfileType and Protocol come from the
                ' new row.
                Call priSetToString()

                boRet = True
            End If
            Return boRet
        End Function

#Region " Interfaccia IClAbstractfilesharing "

        ''' <summary>
        ''' Uploads a local file as a remote file named after gGUID. Returns True when the task was
        ''' started or queued; every refusal raises an event and returns False, and any exception is
        ''' caught and reported, so callers never see a throw from here.
        ''' </summary>
        Public Function AppendUpload(
                ByVal gGUID As Guid,
                ByVal sFileName As String,
                ByVal deleCredentials As EventHandler(Of CredentialsRequiredEventArgs),
                ByVal deleAction As EventHandler(Of TaskCompletedEventArgs)
            ) As Boolean

            Dim boRet As Boolean = False
            Try
                If CanUpload Then

                    ' Il file dev'essere esistente.
                    Dim fi As New IO.FileInfo(sFileName)
                    ' A missing local file is reported and nothing is added to the manager.
                    If fi.Exists Then

                        ' Il file deve poter stare nel formato richiesto.
                        Dim iFileSize As Long = If(Me.UploadMaxSize > 0, fi.Length, Me.UploadMaxSize * 2)
                        ' When UploadMaxSize is not positive, the size compared is UploadMaxSize *
                        ' 2, which is always smaller than UploadMaxSize for a negative value: -1
                        ' gives -2 < -1, so any file passes. With a limit of 1000, a file of 800
                        ' bytes passes while one of exactly 1000 bytes is refused.
                        If iFileSize < Me.UploadMaxSize Then

                            ' This location collects credentials and the URL before being handed
                            ' to the manager.
                            Dim rl As New MyDownloader.Core.ResourceLocation

                            ' Devono essere disponibili le credenziali in upload.
                            If Me.priRetrieveCredentials(rl, deleCredentials) Then
                                Dim sExtension As String = fi.Extension

                                ' RemotePath "img" gives "/img/", an empty RemotePath gives "/".
                                Dim sPath As String = (If(String.IsNullOrEmpty(Me.RemotePath), "/", "/" & Me.RemotePath & "/"))

                                ' Il file remoto adotta nome e percorso di quello locale
                                Dim sRemoteFile As String = sPath & gGUID.ToString & If(String.IsNullOrEmpty(sExtension), String.Empty, sExtension)
                                Dim sRemoteFileURL As String = If((Protocol And enProtocol.WebUpload) = enProtocol.WebUpload, "http://", "ftp://") _
                                            & Me.Server & If(Me.Port > 0, ":" & Me.Port.ToString, String.Empty) & sRemoteFile

                                ' Marks the location as an upload target for the manager.
                                rl.Upload = True

                                ' Aggiunge attività in upload e condividi.
                                If MyDownloader.Core.ResourceLocation.IsURL(sRemoteFileURL) Then

                                    rl.URL = sRemoteFileURL
                                    Dim boStart As Boolean = True
                                    ' boStart is decided before the task is added, so the limit
                                    ' check counts only transfers already started by this profile.
                                    If Me.MaxTransfers > 0 Then
                                        boStart = Me.CurrentTransfers < Me.MaxTransfers
                                    End If
                                    ' Uploads are added with a single segment and the last
                                    ' argument False; starting is done here, either just below or
                                    ' later in priProcessQueue.
                                    Dim clTask As MyDownloader.Core.Uploader = MyDownloader.Core.DownloadManager.Instance.Add(rl, sFileName, 1, _
                                                                                                                           False)
                                    ' The lambda is attached to the manager-wide UploadEnded
                                    ' event, so it runs for every uploader that ends and must
                                    ' filter on its own task. It captures gGUID, the file names
                                    ' and the URLs for the completion arguments.
                                    Dim squelor As EventHandler(Of MyDownloader.Core.UploaderEventArgs) _
                                    = Sub(otro As Object, tras As MyDownloader.Core.UploaderEventArgs)
                                          If tras.Uploader Is clTask Then
                                              ' Invoca il delegate che gestisce la fine del task se presente.
                                              If deleAction IsNot Nothing Then
                                                  Dim evArgs As New TaskCompletedEventArgs(gGUID)
                                                  evArgs.AbsoluteURL = sRemoteFileURL
                                                  evArgs.LocalFile = sFileName
                                                  evArgs.RelativeURL = sRemoteFile
                                                  ' On failure the most specific error is chosen: the
                                                  ' task's LastError, then the first segment that has
                                                  ' one, then a generic localized exception, so
                                                  ' ErrorException is never Nothing on the error path.
                                                  If clTask.State = MyDownloader.Core.DownloaderState.EndedWithError Then
                                                      If clTask.LastError IsNot Nothing Then
                                                          evArgs.ErrorException = clTask.LastError
                                                      Else
                                                          For Each segment In clTask.Segments
                                                              If segment.LastError IsNot Nothing Then
                                                                  evArgs.ErrorException = segment.LastError
                                                                  Exit For
                                                              End If
                                                          Next
                                                      End If
                                                      If evArgs.ErrorException Is Nothing Then evArgs.ErrorException = New Exception(BaseApp.GetString("Errore sconosciuto"))
                                                      BaseApp.Current.EventMan.Generate(9939, evArgs.ErrorException)
                                                  End If
                                                  ' The caller's delegate goes through
                                                  ' clThreadSafeCalls when that reports
                                                  ' InvokeRequired; otherwise it is called directly on
                                                  ' the thread raising the event.
                                                  If clThreadSafeCalls.InvokeRequired Then
                                                      clThreadSafeCalls.Invoke(deleAction, Me, evArgs)
                                                  Else
                                                      deleAction.Invoke(Me, evArgs)
                                                  End If
                                              End If
                                              ' Disaccoda il task.
                                              MyDownloader.Core.DownloadManager.Instance.RemoveUpload(clTask)
                                              ' Freeing a slot before priProcessQueue lets the
                                              ' next waiting task start in the same completion.
                                              Me.CurrentTransfers -= 1
                                              ' Removing the handler afterwards makes it one-shot;
                                              ' leaving it attached would keep a closure per
                                              ' upload on the manager's event.
                                              priProcessQueue()

                                              ' Disiscrive l'handler appena invocato
                                              RemoveHandler MyDownloader.Core.DownloadManager.Instance.UploadEnded, squelor
                                          End If
                                      End Sub
                                    ' L'handler deve disaccodare il task dopo che ha eseguito le azioni conclusive
                                    AddHandler MyDownloader.Core.DownloadManager.Instance.UploadEnded, squelor
                                    ' The handler is attached before Start, so even a task that
                                    ' ends very quickly finds it subscribed.
                                    If boStart Then
                                        Me.CurrentTransfers += 1
                                        clTask.Start()
                                        ' Accoda il file nell'elenco registro.
                                        Call Me.AppendSharingList(sRemoteFileURL)
                                    Else
                                        ' Queued uploads are added to the sharing list only when
                                        ' priProcessQueue starts them.
                                        Me.WaitingTask.Enqueue(clTask)
                                    End If
                                    ' True also for a queued task, so success means accepted, not
                                    ' finished.
                                    boRet = True
                                Else
                                    ' Genera un evento.
                                    BaseApp.Current.EventMan.Generate(9925, sRemoteFileURL)
                                End If
                            Else
                                ' Genera un evento
                                BaseApp.Current.EventMan.Generate(9935)
                            End If
                        Else
                            ' L'immagine è troppo grande.
                            BaseApp.Current.EventMan.Generate(9942, Me.UploadMaxSize, fi.Length)
                        End If
                    Else
                        ' Il file specificato non esiste.
                        BaseApp.Current.EventMan.Generate(9941, sFileName)
                    End If
                Else
                    ' Questo profilo non permette di eseguire l'upload di file.
                    BaseApp.Current.EventMan.Generate(9915, Me.CI)
                End If
            Catch ex As Exception
                ' Any exception from file access, the manager or the sharing-list update ends
                ' here.
                boRet = False
                ' Errore durante la copia di file con descrizione tecnica.
                BaseApp.Current.EventMan.Generate(9949, ex)
            End Try
            Return boRet
        End Function


        ''' <summary>
        ''' Downloads into sFileName from sAbsoluteURL, adding the profile's own URL for gGUID as a
        ''' primary location when it differs. Returns True when the task was started or queued;
        ''' refusals raise events and return False, and exceptions are caught and reported.
        ''' </summary>
        Public Function AppendDownload(ByVal gGUID As Guid, ByVal sFileName As String, ByVal sAbsoluteURL As String, ByVal deleCredentials As EventHandler(Of CredentialsRequiredEventArgs), ByVal deleAction As EventHandler(Of TaskCompletedEventArgs)) As Boolean
            Dim boRet As Boolean = False
            Try
                ' Only the protocol flags gate downloads; UploadMaxSize plays no part.
                If CanDownload Then
                    Dim rl As New MyDownloader.Core.ResourceLocation
                    ' Devono essere disponibili le credenziali in download.
                    If Me.priRetrieveCredentials(rl, deleCredentials) Then
                        ' The extension comes from the local target path, because the remote name
                        ' is rebuilt as <guid><extension> exactly as AppendUpload builds it.
                        Dim sExtension As String = IO.Path.GetExtension(sFileName)
                        ' Il file remoto adotta nome e percorso di quello locale.
                        Dim sRemoteFile As String = (If(String.IsNullOrEmpty(Me.RemotePath), "/", "/" & Me.RemotePath & "/")) _
                            & gGUID.ToString & If(String.IsNullOrEmpty(sExtension), String.Empty, sExtension)
                        Dim sRemoteFileURL As String = If((Protocol And enProtocol.WebDownload) = enProtocol.WebDownload, "http://", "ftp://") & Me.Server & If(Me.Port > 0, ":" & Me.Port.ToString, String.Empty) & sRemoteFile

                        rl.Upload = False
                        ' Aggiunge attività in download
                        If MyDownloader.Core.ResourceLocation.IsURL(sAbsoluteURL) Then
                            ' Validity is checked on the caller's URL; the profile URL is
                            ' validated separately just below.
                            rl.URL = sAbsoluteURL
                            Dim relLink As MyDownloader.Core.ResourceLocation = Nothing

                            ' Same start-or-queue rule as uploads: only MaxTransfers above zero
                            ' can hold a task back.
                            Dim boStart As Boolean = True
                            If Me.MaxTransfers > 0 Then
                                boStart = Me.CurrentTransfers < Me.MaxTransfers
                            End If
                            Dim clTask As MyDownloader.Core.Downloader = Nothing
                            ' Solo se gli URL sono differenti e quello che andremo a scaricare è un URL valido, lo aggiungiamo
                            If sAbsoluteURL <> sRemoteFileURL And MyDownloader.Core.ResourceLocation.IsURL(sRemoteFileURL) Then
                                ' The profile URL becomes the main location and the caller's URL
                                ' is passed in the array argument; both carry the same
                                ' authentication settings copied from rl.
                                relLink = New MyDownloader.Core.ResourceLocation
                                relLink.URL = sRemoteFileURL
                                relLink.Authenticate = rl.Authenticate
                                relLink.Login = rl.Login
                                relLink.Password = rl.Password
                                relLink.ProtocolProviderType = rl.ProtocolProviderType
                                ' Downloads use MaxChunks segments.
                                clTask = MyDownloader.Core.DownloadManager.Instance.Add(relLink, New MyDownloader.Core.ResourceLocation() {rl}, sFileName, Me.MaxChunks, False)
                            Else
                                ' When the two URLs match, or the profile URL is not a valid URL,
                                ' only the caller's location is used and no array is passed.
                                clTask = MyDownloader.Core.DownloadManager.Instance.Add(rl, Nothing, sFileName, Me.MaxChunks, False)
                            End If
                            ' Rimuove il task al termine del download dalla coda
                            Dim squelor As EventHandler(Of MyDownloader.Core.DownloaderEventArgs) _
                            = Sub(otro As Object, tras As MyDownloader.Core.DownloaderEventArgs)
                                  ' Same filtering on the manager-wide DownloadEnded event as in
                                  ' uploads: only the task created above is handled.
                                  If tras.Downloader Is clTask Then
                                      ' Invoca il delegate che gestisce la fine del task se presente.
                                      If deleAction IsNot Nothing Then
                                          Dim evArgs As New TaskCompletedEventArgs(gGUID)
                                          ' AbsoluteURL is the caller's URL, RelativeURL carries
                                          ' the full profile URL, and LocalFile is read back from
                                          ' the task.
                                          evArgs.AbsoluteURL = sAbsoluteURL
                                          evArgs.LocalFile = clTask.LocalFile
                                          evArgs.RelativeURL = sRemoteFileURL
                                          If clTask.State = MyDownloader.Core.DownloaderState.EndedWithError Then
                                              If clTask.LastError IsNot Nothing Then
                                                  evArgs.ErrorException = clTask.LastError
                                              Else
                                                  For Each segment In clTask.Segments
                                                      If segment.LastError IsNot Nothing Then
                                                          evArgs.ErrorException = segment.LastError
                                                          Exit For
                                                      End If
                                                  Next
                                              End If
                                              If evArgs.ErrorException Is Nothing Then evArgs.ErrorException = New Exception(BaseApp.GetString("Errore sconosciuto"))
                                              BaseApp.Current.EventMan.Generate(9979, evArgs.ErrorException)
                                          End If
                                          ' Error selection and dispatch follow the upload
                                          ' handler, but failures raise a different event code.
                                          If clThreadSafeCalls.InvokeRequired Then
                                              clThreadSafeCalls.Invoke(deleAction, Me, evArgs)
                                          Else
                                              deleAction.Invoke(Me, evArgs)
                                          End If
                                      End If
                                      ' Disaccoda il task.
                                      MyDownloader.Core.DownloadManager.Instance.RemoveDownload(clTask)
                                      ' Releasing the slot, starting waiting tasks and detaching
                                      ' the handler happen in this order, as for uploads.
                                      Me.CurrentTransfers -= 1

                                      priProcessQueue()
                                      ' Disiscrive l'handler appena invocato
                                      RemoveHandler MyDownloader.Core.DownloadManager.Instance.DownloadEnded, squelor
                                  End If
                              End Sub
                            ' L'handler deve disaccodare il task dopo che ha eseguito le azioni conclusive
                            AddHandler MyDownloader.Core.DownloadManager.Instance.DownloadEnded, squelor
                            ' Unlike uploads, started downloads are not recorded in the sharing
                            ' list.
                            If boStart Then
                                Me.CurrentTransfers += 1
                                clTask.Start()
                            Else
                                Me.WaitingTask.Enqueue(clTask)
                            End If
                            boRet = True
                        Else
                            ' Genera un evento.
                            BaseApp.Current.EventMan.Generate(9975, sAbsoluteURL)
                        End If
                    Else
                        ' Genera un evento
                        BaseApp.Current.EventMan.Generate(9985)
                    End If
                Else
                    ' Questo profilo non permette di eseguire il download di file
                    BaseApp.Current.EventMan.Generate(9965, Me.CI)
                End If
            Catch ex As Exception
                boRet = False
                ' Errore durante il download di file con descrizione tecnica.
                BaseApp.Current.EventMan.Generate(9999, ex)
            End Try
            Return boRet
        End Function

#End Region


        ''' <summary>
        ''' Inscrive un URL nella lista dei file condivisi, aggiornando la tabella UtenteConfigurazione.
        ''' </summary>
        ''' <param name="sAbsoluteURL">L'url da condividere.</param>
        Public Function AppendSharingList(ByVal sAbsoluteURL As String)
            ' Returns True when a row was updated, or when both inserts of the fallback path
            ' affected rows; errors are reported and give False.
            Dim boRet As Boolean = False

            Try
                Dim sql As String

                ' A fresh connection is opened on each call from the named connection's string and
                ' disposed by the Using block.
                Dim sConnetionString As String = BaseApp.Current.ConnectionMan.MyConnection("File Sharing List Update").ConnectionString
                ' Valore .WRITE with a NULL offset appends the parameter to the end of the
                ' existing value, so each call adds one line to the list instead of replacing it.
                sql = " UPDATE UtenteConfigurazione " & _
                       " SET Valore .WRITE (@AbsoluteURL, NULL, 0) " & _
                       " WHERE Dato = @ConfigData "
                Dim sRowsAffected As Integer = 0
                Using cn As New SqlConnection(sConnetionString)
                    cn.Open()
                    Using cm As New SqlCommand(sql, cn)
                        ' A newline follows every URL, so the stored value reads as one URL per
                        ' line.
                        cm.Parameters.AddWithValue("@AbsoluteURL", sAbsoluteURL & Environment.NewLine)
                        cm.Parameters.AddWithValue("@ConfigData", "CEM441.fraBLOB.Files.Sharing.List")
                        sRowsAffected = cm.ExecuteNonQuery()
                    End Using
                    ' No updated row is taken to mean the configuration entry does not exist yet,
                    ' so it is created.
                    If sRowsAffected <= 0 Then
                        ' Insert dei dati
                        Dim gNewGuid As Guid = Guid.Parse("00000000-0004-0004-0001-000000000001")

                        ' A Statistiche row is inserted first with the fixed GUID, and the
                        ' configuration row below reuses that GUID.
                        sql = " INSERT INTO Statistiche " & _
                              " ( Guid, Tabella, dtCreazione, dtModifica, ContatoreModifiche, ContatoreImportazioni, " & _
                              " ContatoreEsportazioni, UtenteCreazioneCI, UtenteModificaCI ) " & _
                              " VALUES " & _
                              " ( @Guid, @Tabella, @dtCreazione, @dtModifica, @ContatoreModifiche, @ContatoreImportazioni, " & _
                              " @ContatoreEsportazioni, @UtenteCreazioneCI, @UtenteModificaCI ) "
                        Using cm As New SqlCommand(sql, cn)
                            ' The same fixed GUID is used on every call that reaches this path.
                            cm.Parameters.AddWithValue("@Guid", gNewGuid)
                            cm.Parameters.AddWithValue("@Tabella", "UtenteConfigurazione")
                            cm.Parameters.AddWithValue("@dtCreazione", Now)
                            cm.Parameters.AddWithValue("@dtModifica", Now)
                            cm.Parameters.AddWithValue("@ContatoreModifiche", 1)
                            cm.Parameters.AddWithValue("@ContatoreImportazioni", 0)
                            cm.Parameters.AddWithValue("@ContatoreEsportazioni", 0)
                            cm.Parameters.AddWithValue("@UtenteCreazioneCI", "JallavikMacchine441")
                            cm.Parameters.AddWithValue("@UtenteModificaCI", BaseApp.Current.EventMan.UserCI)
                            sRowsAffected = cm.ExecuteNonQuery()
                        End Using

                        ' The configuration row is inserted only if the Statistiche insert
                        ' affected a row.
                        If sRowsAffected > 0 Then
                            ' ##########################################################################################
                            ' INSERIMENTO DELLE ROW NEL DB
                            sql = " INSERT INTO UtenteConfigurazione " & _
                                  " ( Guid, GUIDP_Utente, ID, Dato, Valore ) " & _
                                  " VALUES " & _
                                  " ( @Guid, NULL, @ID, @Dato, @Valore ) "
                            ' Dato must be the same key used by the UPDATE above, otherwise later
                            ' calls would never find this row to append to.
                            Using cm As New SqlCommand(sql, cn)
                                cm.Parameters.AddWithValue("@Guid", gNewGuid)
                                cm.Parameters.AddWithValue("@ID", 0)
                                cm.Parameters.AddWithValue("@Dato", "CEM441.fraBLOB.Files.Sharing.List")
                                ' The new row's value starts with the first URL and its newline,
                                ' matching what the append path writes.
                                cm.Parameters.AddWithValue("@Valore", sAbsoluteURL & Environment.NewLine)
                                sRowsAffected = cm.ExecuteNonQuery
                            End Using
                        End If
                    End If
                End Using

                ' sRowsAffected holds the result of whichever statement ran last.
                boRet = sRowsAffected > 0

            Catch ex As Exception
                boRet = False
                ' Errore accodamento del nome file all'elenco file condivisi.
                BaseApp.Current.EventMan.Generate(9929, ex)
            End Try
            Return boRet
        End Function

        ''' <summary>
        ''' Builds "CI - type, protocol" by looking up ProfileType and Protocol as primary keys in
        ''' two locale tables and taking their DS column.
        ''' </summary>
        Private Sub priSetToString()
            Try
                Dim rowType As DataRow = BaseApp.Current.LocaleDataSet.Tables("FileSharingProfileType").Rows.Find(rowCurrent("ProfileType"))
                Dim rowProtocol As DataRow = BaseApp.Current.LocaleDataSet.Tables("FileSharingProtocol").Rows.Find(rowCurrent("Protocol"))
                ' A missing lookup row or a null DS both yield the localized "<sconosciuto>" text.
                Dim sType As String = If(rowType Is Nothing, BaseApp.GetString("<sconosciuto>"), CStr(BaseApp.NotNull(rowType("DS"), CObj(BaseApp.GetString("<sconosciuto>")))))
                Dim sProtocol As String = If(rowProtocol Is Nothing, BaseApp.GetString("<sconosciuto>"), CStr(BaseApp.NotNull(rowProtocol("DS"), CObj(BaseApp.GetString("<sconosciuto>")))))
                ' With CI "P1", a type DS of "Generic" and a protocol DS of "FTP" the text is "P1
                ' - Generic, FTP".
                sToString = CI & " - " & sType & ", " & sProtocol
            Catch ex As Exception
                ' Exceptions, such as a table missing from the locale data set, are logged and the
                ' previous text is kept.
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Sub

        ''' <summary>
        ''' Fills authentication on rl according to Login and returns whether credentials are
        ''' available; any Login value not matched below returns False with rl unchanged.
        ''' </summary>
        Private Function priRetrieveCredentials(ByVal rl As MyDownloader.Core.ResourceLocation, ByVal deleCredentials As EventHandler(Of CredentialsRequiredEventArgs)) As Boolean
            Dim boRet As Boolean = False
            ' None needs no credentials and always succeeds.
            If Me.Login = enLoginType.None Then
                rl.Authenticate = False
                boRet = True
            ElseIf Me.Login = enLoginType.CredentialsEmbedded Then
                rl.Authenticate = True
                rl.Login = Me.Username
                rl.Password = Me.Password
                boRet = True
            ElseIf Me.Login = enLoginType.JallavikMacchineLogin Then
                ' The current user's CI is suggested as user name, but the handler's answer
                ' overwrites rl.Login afterwards.
                rl.Authenticate = True
                rl.Login = clUtente.CurrentUser.Campi("CI", String.Empty)
                ' A caller delegate takes priority; without one the profile's CredentialsRequired
                ' event is raised, and with no subscriber credentials count as unavailable.
                If deleCredentials Is Nothing Then
                    boRet = Me.OnCredentialsRequired(rl.Login, rl)
                Else
                    boRet = Me.OnCredentialsRequired(rl.Login, deleCredentials, rl)
                End If
            ElseIf Me.Login = enLoginType.CredentialsRequired Then
                ' No user name is suggested here; the handler must supply both name and password.
                rl.Authenticate = True
                If deleCredentials Is Nothing Then
                    boRet = Me.OnCredentialsRequired(rl)
                Else
                    boRet = Me.OnCredentialsRequired(deleCredentials, rl)
                End If
            End If

            ' False makes the callers raise their missing-credentials event and add no task.
            Return boRet
        End Function

        ''' <summary>
        ''' Starts waiting tasks in arrival order while slots are free, and is called from the
        ''' completion handlers after CurrentTransfers is decremented.
        ''' </summary>
        Private Sub priProcessQueue()

            ' The field is tested directly so that the queue is not created just to be checked.
            If quWaitingTasks IsNot Nothing Then

                ' Tasks are queued only when MaxTransfers > 0; if MaxTransfers is later set to -1
                ' or 0 this test is false and queued tasks stay waiting.
                While (Me.CurrentTransfers < Me.MaxTransfers) And (quWaitingTasks.Count > 0)
                    Dim oTask As Object = quWaitingTasks.Dequeue()
                    ' The queue holds Object, so the task kind is tested to decide whether the
                    ' sharing list is updated.
                    If TypeOf oTask Is MyDownloader.Core.Uploader Then
                        Dim clTask As MyDownloader.Core.Uploader = oTask
                        clTask.Start()
                        ' Uploads started from the queue are recorded here, matching what
                        ' AppendUpload does for uploads started at once.
                        Me.AppendSharingList(clTask.ResourceLocation.URL)
                        Me.CurrentTransfers += 1
                    ElseIf TypeOf oTask Is MyDownloader.Core.Downloader Then
                        ' Any queued object of another type is dequeued and dropped without
                        ' starting.
                        Dim clTask As MyDownloader.Core.Downloader = oTask
                        clTask.Start()
                        Me.CurrentTransfers += 1
                    End If
                End While

            End If

        End Sub

#Region " CredentialsRequired "

        ''' <summary>
        ''' Cerca le credenziali e genera un evento che le rende 
        ''' disponibili attraverso gli argomenti.
        ''' </summary>
        ''' <param name="sUserName">Il nome utente suggerito.</param>
        ''' <param name="rl">La risorsa che riceve nome utente e password forniti.</param>
        ''' <returns>True se le credenziali sono disponibili.</returns>
        Friend Function OnCredentialsRequired(ByVal sUserName As String, Optional ByVal rl As MyDownloader.Core.ResourceLocation = Nothing) As Boolean
            ' Raises CredentialsRequired with a suggested user name; the second argument of the
            ' event args is True only when that name is not empty.
            Dim boCredentialsFound As Boolean = False
            ' Without subscribers nothing is raised and the result is False.
            If Events("CredentialsRequired") IsNot Nothing Then
                ' The same args object is passed to every subscriber, so the last one to set
                ' UserName, Password or Cancel wins.
                Dim clArgs As New CredentialsRequiredEventArgs(sUserName, Not String.IsNullOrEmpty(sUserName))
                RaiseEvent CredentialsRequired(Me, clArgs)
                boCredentialsFound = Not clArgs.Cancel
                ' In a single-line If both colon-separated assignments are conditional, so rl is
                ' untouched when Nothing; when set, both fields are overwritten even if the
                ' handler cancelled.
                If rl IsNot Nothing Then rl.Login = clArgs.UserName : rl.Password = clArgs.Password
            End If
            Return boCredentialsFound
        End Function

        ''' <summary>
        ''' Richiama OnCredentialsRequired(String) passando senza suggerimento.
        ''' </summary>
        ''' <param name="rl">La risorsa che riceve nome utente e password forniti.</param>
        ''' <returns>True se le credenziali sono disponibili.</returns>
        Friend Function OnCredentialsRequired(Optional ByVal rl As MyDownloader.Core.ResourceLocation = Nothing) As Boolean
            ' Passes an empty suggestion, so the event args report that no user name was proposed.
            Return OnCredentialsRequired(String.Empty, rl)
        End Function

        ''' <summary>
        ''' Cerca le credenziali e genera un evento che le rende 
        ''' disponibili attraverso gli argomenti.
        ''' </summary>
        ''' <param name="sUserName">Il nome utente suggerito.</param>
        ''' <param name="delEvent">Il delegate che accoglie l'evento.</param>
        ''' <param name="rl">La risorsa che riceve nome utente e password forniti.</param>
        ''' <returns>True se le credenziali sono disponibili.</returns>
        Friend Function OnCredentialsRequired(ByVal sUserName As String, ByVal delEvent As EventHandler(Of CredentialsRequiredEventArgs), Optional ByVal rl As MyDownloader.Core.ResourceLocation = Nothing) As Boolean
            ' Same contract as the event-raising overload, but only the given delegate is called
            ' and the CredentialsRequired event is not raised.
            Dim boCredentialsFound As Boolean = False
            ' A Nothing delegate returns False without touching rl.
            If delEvent IsNot Nothing Then
                Dim clArgs As New CredentialsRequiredEventArgs(sUserName, Not String.IsNullOrEmpty(sUserName))
                delEvent.Invoke(Me, clArgs)
                boCredentialsFound = Not clArgs.Cancel
                ' Credentials are copied even when the handler cancelled, while the return value
                ' still reports False.
                If rl IsNot Nothing Then rl.Login = clArgs.UserName : rl.Password = clArgs.Password
            End If
            Return boCredentialsFound
        End Function

        ''' <summary>
        ''' Cerca le credenziali e genera un evento che le rende 
        ''' disponibili attraverso gli argomenti.
        ''' </summary>
        ''' <param name="delEvent">Il delegate che accoglie l'evento.</param>
        ''' <param name="rl">La risorsa che riceve nome utente e password forniti.</param>
        ''' <returns>True se le credenziali sono disponibili.</returns>
        Friend Function OnCredentialsRequired(ByVal delEvent As EventHandler(Of CredentialsRequiredEventArgs), Optional ByVal rl As MyDownloader.Core.ResourceLocation = Nothing) As Boolean
            ' Delegate overload with no user name suggestion.
            Return OnCredentialsRequired(String.Empty, delEvent, rl)
        End Function

        ''' <summary>
        ''' Stores the CredentialsRequired handlers under a string key; the same key literal must be
        ''' used in every access below.
        ''' </summary>
        Public ReadOnly Events As New EventHandlerList()

        ''' <summary>
        ''' Viene generato quando c'e' bisogno di un paio di credenziali per l'account.
        ''' </summary>
        Public Custom Event CredentialsRequired As EventHandler(Of CredentialsRequiredEventArgs)
            AddHandler(ByVal value As EventHandler(Of CredentialsRequiredEventArgs))
                ' The first handler is added to the list; later ones are combined with the
                ' delegate already stored under the key.
                Dim delCurrent As EventHandler(Of CredentialsRequiredEventArgs) = CType(Events("CredentialsRequired"), EventHandler(Of CredentialsRequiredEventArgs))
                If delCurrent Is Nothing Then
                    Events.AddHandler("CredentialsRequired", value)
                Else
                    ' Assigning through the indexer replaces the stored delegate with the combined
                    ' multicast one.
                    Events("CredentialsRequired") = [Delegate].Combine(delCurrent, value)
                End If
            End AddHandler
            RemoveHandler(ByVal value As EventHandler(Of CredentialsRequiredEventArgs))
                Dim delCurrent As EventHandler(Of CredentialsRequiredEventArgs) = CType(Events("CredentialsRequired"), EventHandler(Of CredentialsRequiredEventArgs))
                ' With nothing stored there is nothing to remove, so the list call has no effect.
                If delCurrent Is Nothing Then
                    Events.RemoveHandler("CredentialsRequired", value)
                Else
                    ' Removing the last handler stores Nothing, which OnCredentialsRequired treats
                    ' as having no subscribers.
                    Events("CredentialsRequired") = [Delegate].Remove(delCurrent, value)
                End If
            End RemoveHandler
            RaiseEvent(ByVal sender As Object, ByVal e As CredentialsRequiredEventArgs)
                ' The current delegate is read once, so the handlers present at the time of the
                ' call are invoked in subscription order.
                Dim delCurrent As EventHandler(Of CredentialsRequiredEventArgs) = CType(Events("CredentialsRequired"), EventHandler(Of CredentialsRequiredEventArgs))
                If delCurrent IsNot Nothing Then
                    delCurrent.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

#End Region

    End Class

End Namespace
