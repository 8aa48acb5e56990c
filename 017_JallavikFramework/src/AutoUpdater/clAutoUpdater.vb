' Checks an FTP server for newer product builds, downloads the installer through the MyDownloader
' DownloadManager and launches it. CheckUpdates first drops leftover autoupdate downloads whose
' local file is gone. It then offers to resume a pending download or to apply an installer that
' was already downloaded, or it starts a background thread that reads the remote XML list into
' RemoteList and asks the Wasabi object which releases are needed. The target release and the
' installer path are kept in My.Settings, so this state outlives the process. Answers to the event
' manager's dialogs arrive in priUserAction, which starts downloads or arms UpdatesAutostart so
' the installer runs when the process exits.
Imports System.Net
Imports System.Threading
Imports Jallavik.Framework.App
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Wasabi
Imports MyDownloader.Core

Namespace Jallavik.Framework.AutoUpdater
Public Class clAutoUpdater
    Inherits absAutoupdater
    Implements IDisposable

#Region "Variabili"
    ''' <summary>
    ''' Text shown with event 300. It is filled by GetCPRemoteNeed and falls back to a fixed message
    ''' when empty.
    ''' </summary>
    Private sUpdateNeed As String
    ''' <summary>
    ''' Releases the remote list reports as needed; the last entry becomes the download target.
    ''' </summary>
    Private lisUpdateNeed As List(Of clCodiceProdotto)
    ''' <summary>
    ''' Background thread for the remote list check; CheckUpdates never starts a second one while it
    ''' is alive.
    ''' </summary>
    Private thrRemoteListDownload As Thread
    ''' <summary>
    ''' The release being targeted, rebuilt from the UpdatePatchCP and UpdatePatchRilascio settings
    ''' when resuming or applying.
    ''' </summary>
    Private CPUltimo As clCodiceProdotto
    ''' <summary>
    ''' Changed only through UpdatesAutostart, so that the ProcessExit subscription stays paired
    ''' with the flag.
    ''' </summary>
    Private boUpdatesAutostart As Boolean
    Private cWasabiGUI As clWasabiGUI
    Private sLogin As String
    Private sPassword As String
    Private sServerName As String
    Private ds As DataSet
    Private disposedValue As Boolean = False
#End Region

#Region "Proprieta'"
    ''' <summary>
    ''' Setting True subscribes to ProcessExit and setting False unsubscribes; setting the same
    ''' value again does nothing, so the handler is never registered twice.
    ''' </summary>
    Public Property UpdatesAutostart() As Boolean
        Get
            Return boUpdatesAutostart
        End Get
        Set(ByVal value As Boolean)
            If value <> Me.boUpdatesAutostart Then
                If value Then
                    AddHandler System.AppDomain.CurrentDomain.ProcessExit, AddressOf CurrentDomain_ProcessExit
                    Me.boUpdatesAutostart = True
                Else
                    RemoveHandler System.AppDomain.CurrentDomain.ProcessExit, AddressOf CurrentDomain_ProcessExit
                    Me.boUpdatesAutostart = False
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter is private, so only this class reads the credential. A Nothing or empty value
    ''' falls back to the default.
    ''' </summary>
    Public Property Login() As String
        Private Get
            If String.IsNullOrEmpty(sLogin) Then
                Return "FTP_LOGIN"
            Else
                Return sLogin
            End If
        End Get
        Set(Value As String)
            sLogin = Value
        End Set
    End Property
    Public Property Password() As String
        Private Get
            If String.IsNullOrEmpty(sPassword) Then
                Return "FTP_PASSWORD"
            Else
                Return sPassword
            End If
        End Get
        Set(Value As String)
            sPassword = Value
        End Set
    End Property
    Public Property ServerName() As String
        Private Get
            If String.IsNullOrEmpty(sServerName) Then
                Return "updates.example"
            Else
                Return sServerName
            End If
        End Get
        Set(Value As String)
            sServerName = Value
        End Set
    End Property
    Public Overrides Property URL() As String
        Get
            If String.IsNullOrEmpty(MyBase.URL) Then
                Return "ftp://" & Me.ServerName & "/Update-" & BaseApp.Current.ProductInternalCode & "x64.exe"
            Else
                Return MyBase.URL
            End If
        End Get
        Protected Set(Value As String)
            MyBase.URL = Value
        End Set
    End Property

    Public ReadOnly Property dsAutoUpdater() As DataSet
        Get
            If ds Is Nothing Then
                ds = New DataSet("AutoUpdater")
            End If

            Return ds
        End Get
    End Property
    ''' <summary>
    ''' Builds the RemoteListFramework400 table on first access: CodiceProdotto is non-null with at
    ''' most 20 characters, followed by the release date, URL and changelog. ReadXml in
    ''' priRemoteListDownload fills this table, and dsAutoUpdater.Clear removes its rows but keeps
    ''' the table.
    ''' </summary>
    Public ReadOnly Property RemoteList() As DataTable
        Get
            Dim dt As DataTable = Nothing

            If Not dsAutoUpdater.Tables.Contains("RemoteListFramework400") Then
                dt = New DataTable("RemoteListFramework400")
                dt.Columns.Add(New DataColumn("CodiceProdotto", GetType(String)))
                dt.Columns(0).MaxLength = 20
                dt.Columns(0).AllowDBNull = False
                dt.Columns.Add(New DataColumn("DataRilascio", GetType(Date)))
                dt.Columns.Add(New DataColumn("URL", GetType(String)))
                dt.Columns.Add(New DataColumn("ChangeLog", GetType(String)))
                dsAutoUpdater.Tables.Add(dt)
            Else
                ' ds is already set here, because reading dsAutoUpdater in the condition above
                ' creates it.
                dt = ds.Tables("RemoteListFramework400")
            End If

            Return dt
        End Get
    End Property
#End Region

#Region "Funzioni"
    ''' <summary>
    ''' Returns UpdatesAvailable as it stands when the method returns. When a background list check
    ''' is started, that thread sets the flag later, so the value returned does not reflect that
    ''' check.
    ''' </summary>
    Public Overrides Function CheckUpdates(boVerbose As Boolean) As Boolean
        ' Ends as the number of autoupdate downloads that still have a local file. For example, 3
        ' downloads, one belonging to another task and one autoupdate whose file is missing, give
        ' 3 - 1 - 1 = 1.
        Dim iDownloads As Integer = DownloadManager.Instance.Downloads.Count

        If iDownloads > 0 Then
            Dim lisToRemove As New List(Of Downloader)

            For Each dl As Downloader In DownloadManager.Instance.Downloads
                If String.IsNullOrEmpty(dl.TaskDescription) Or dl.TaskDescription = "Autoupdate" Then
                    If Not System.IO.File.Exists(dl.LocalFile) Then
                        lisToRemove.Add(dl)
                    End If
                Else
                    iDownloads -= 1
                End If
            Next

            If lisToRemove.Count > 0 Then
                For Each dl As Downloader In lisToRemove
                    DownloadManager.Instance.RemoveDownload(dl)
                    iDownloads -= 1
                Next
            End If

            lisToRemove.Clear()
        End If

        If iDownloads = 0 Then
            ' A finished installer exists. If its recorded release equals the current product
            ' code, it counts as installed, and the file and settings are cleared; otherwise the
            ' user is asked again to apply it.
            If Not String.IsNullOrEmpty(My.Settings.UpdatePatchFile) AndAlso System.IO.File.Exists(My.Settings.UpdatePatchFile) Then
                If My.Settings.UpdatePatchCP = cWasabiGUI.Wasabi.CPAttuale.ToString Then
                    System.IO.File.Delete(My.Settings.UpdatePatchFile)
                    My.Settings.UpdatePatchFile = String.Empty
                    My.Settings.UpdatePatchCP = String.Empty
                    My.Settings.Save()

                    Me.boUpdatesAvailable = False
                Else
                    Me.CPUltimo = New clCodiceProdotto(My.Settings.UpdatePatchCP, My.Settings.UpdatePatchRilascio)
                    Me.AskApplyPatch(LocalFile)
                    Me.boUpdatesAvailable = False
                End If
            Else
                If (Me.thrRemoteListDownload Is Nothing) OrElse (Not Me.thrRemoteListDownload.IsAlive) Then
                    Me.thrRemoteListDownload = New Thread(AddressOf Me.priRemoteListDownload)
                    Me.thrRemoteListDownload.Name = "RemoteListDownload"
                    Me.thrRemoteListDownload.IsBackground = True
                    ' Copies the application cultures so that strings produced on the thread match
                    ' the UI.
                    Me.thrRemoteListDownload.CurrentCulture = My.Application.Culture
                    Me.thrRemoteListDownload.CurrentUICulture = My.Application.UICulture
                    ' boVerbose is passed boxed and converted back in priRemoteListDownload.
                    Me.thrRemoteListDownload.Start(boVerbose)
                End If
            End If
        Else
            ' A partial autoupdate download survives, so the target is restored from the settings
            ' and the user is asked to resume.
            Me.CPUltimo = New clCodiceProdotto(My.Settings.UpdatePatchCP, My.Settings.UpdatePatchRilascio)
            Me.AskResumeDownload()
            Me.UpdatesAvailable = True
        End If

        Return Me.UpdatesAvailable
    End Function

    ''' <summary>
    ''' Resumes the last autoupdate download in the manager's list; if there is none, it creates a
    ''' new authenticated download of URL. The Ended and Paused handlers are attached first and
    ''' detached again if anything throws. Returns True once the download has started or resumed.
    ''' </summary>
    Public Overrides Function StartDownload() As Boolean
        Dim boReturn As Boolean = False

        Try
            Dim iDownloads As Integer = DownloadManager.Instance.Downloads.Count
            Dim boFound As Boolean = False

            AddHandler Me.Ended, AddressOf Me.clAutoUpdater_Ended
            AddHandler Me.Paused, AddressOf Me.clAutoUpdater_Paused

            Me.Persister.PauseSaving = False

            For iDowloadIndex As Integer = iDownloads - 1 To 0 Step -1
                Dim objDL As Downloader = DownloadManager.Instance.Downloads(iDowloadIndex)
                If String.IsNullOrEmpty(objDL.TaskDescription) Or objDL.TaskDescription = "Autoupdate" Then
                    Me.UPDDownloader = objDL
                    Me.URL = Me.UPDDownloader.ResourceLocation.URL
                    Me.UPDDownloader.Start()

                    Me.Log = BaseApp.GetStringFormat("Ripreso il download iniziato in data {0}", Me.UPDDownloader.CreatedDateTime)
                    Me.StartedDateTime = Now()
                    Me.EndedDateTime = Nothing
                    ' Clears the finished-installer path while a download is running;
                    ' clAutoUpdater_Ended writes it back when the download completes.
                    My.Settings.UpdatePatchFile = String.Empty
                    boFound = True
                    Exit For
                End If
            Next

            If Not boFound Then
                Dim objRL As New ResourceLocation()
                With objRL
                    .Authenticate = True
                    .Login = Me.Login
                    .Password = Me.Password
                    .URL = Me.URL
                    .BindProtocolProviderType()
                End With

                Me.UPDDownloader = DownloadManager.Instance.Add(objRL, Nothing, DefaultLocalFile, 2, True)
                Me.UPDDownloader.TaskDescription = "Autoupdate"

                Me.Log = BaseApp.GetStringFormat("Inizio download aggiornamenti da {0}", objRL.URL.ToString)
                Me.StartedDateTime = Now()
                Me.EndedDateTime = Nothing
                My.Settings.UpdatePatchFile = String.Empty
            End If

            boReturn = True
        Catch ex As Exception
            boReturn = False
            RemoveHandler Me.Ended, AddressOf Me.clAutoUpdater_Ended
            RemoveHandler Me.Paused, AddressOf Me.clAutoUpdater_Paused
            Me.Log = BaseApp.GetStringFormat("Errore durante il download degli aggiornamenti: {0}", ex.Message)
        End Try

        Return boReturn
    End Function
    Public Overrides Sub PauseDownload(boNonInsistere As Boolean, frm As System.Windows.Forms.Form)

    End Sub

    ''' <summary>
    ''' Runs the installer through the launcher. Any failure, whether the launcher is not running,
    ''' the launch returns False or an exception (reported as event 312) occurs, opens
    ''' DefaultLocalFolder instead.
    ''' </summary>
    Public Overrides Function ApplyPatch(sFileName As String) As Boolean
        Dim boReturn As Boolean = False

        Try
            If Me.proLauncherLaunch() AndAlso Me.Launcher.IsLaunched Then
                boReturn = Me.Launcher.LaunchFile(sFileName)
            End If
        Catch ex As Exception
            boReturn = False
            BaseApp.Current.EventMan.Generate(312, ex, sFileName)
        Finally
            If Not boReturn Then
                BaseApp.OpenURL(Me.DefaultLocalFolder)
            End If
        End Try

        Return boReturn
    End Function

    ''' <summary>
    ''' Generates event 300 with sUpdateNeed and gives each dialog link a tooltip from the release
    ''' at the same position. The tooltip holds the readable code, a note on whether the release
    ''' date passes WADataAbbScadenza and so needs a new unlock code, and the changelog. Errors
    ''' while building tooltips are swallowed so the dialog still appears; the method returns True
    ''' only on Ok.
    ''' </summary>
    Public Function AskStartDownload() As Boolean
        Dim boRet As Boolean = False

        If BaseApp.Current.EventMan.Generate(300, Me.sUpdateNeed) Then
            Try
                If BaseApp.Current.EventMan.LinkPara IsNot Nothing Then
                    If Me.lisUpdateNeed IsNot Nothing Then
                        Dim iCount As Integer = 0
                        For Each lnk As LinkLabel.Link In BaseApp.Current.EventMan.LinkPara
                            If iCount < Me.lisUpdateNeed.Count Then
                                Dim strTooltip As String = Me.lisUpdateNeed(iCount).ToHumanReadable & Environment.NewLine & Environment.NewLine & If(lisUpdateNeed(iCount).DataRilascio > cWasabiGUI.Wasabi.WADataAbbScadenza, BaseApp.GetString("Attenzione! L'installazione di questo aggiornamento richiede un nuovo codice di sblocco!"), BaseApp.GetString("L'installazione di questo aggiornamento non richiede un nuovo codice di sblocco.")) & Environment.NewLine & Environment.NewLine & Me.lisUpdateNeed(iCount).ChangeLog
                                lnk.LinkData = strTooltip
                            End If

                            iCount += 1
                        Next
                    End If
                End If
            Catch ex As Exception

            End Try

            boRet = BaseApp.Current.EventMan.Display(Me.deleUserAction) = enMsgBoxResult.Ok
        End If

        Return boRet
    End Function

    ''' <summary>
    ''' Releases dated after WADataAbbScadenza go through event 302, whose Yes answer in
    ''' priUserAction registers the new product code before arming autostart; other releases use the
    ''' base behaviour.
    ''' </summary>
    Public Overrides Function AskApplyPatch(sFileName As String) As Boolean
        Dim boRet As Boolean = False

        If Me.CPUltimo.DataRilascio > cWasabiGUI.Wasabi.WADataAbbScadenza Then
            If BaseApp.Current.EventMan.Generate(302) Then
                boRet = BaseApp.Current.EventMan.Display(Me.deleUserAction) = enMsgBoxResult.Ok
            End If
        Else
            boRet = MyBase.AskApplyPatch(sFileName)
        End If

        Return boRet
    End Function
#End Region

#Region "Gestori"
    ''' <summary>
    ''' On completion it detaches both handlers, stores the installer path from UPDDownloader rather
    ''' than from the sender, saves the settings and asks to apply the patch.
    ''' </summary>
    Private Sub clAutoUpdater_Ended(ByVal sender As Object, ByVal e As EventArgs)
        If sender IsNot Nothing AndAlso TypeOf sender Is Downloader Then
            RemoveHandler Me.Ended, AddressOf Me.clAutoUpdater_Ended
            RemoveHandler Me.Paused, AddressOf Me.clAutoUpdater_Paused
            Dim objDLL As Downloader = CType(sender, Downloader)
            My.Settings.UpdatePatchFile = Me.UPDDownloader.LocalFile
            My.Settings.Save()


            Me.AskApplyPatch(My.Settings.UpdatePatchFile)
        End If
    End Sub

    ''' <summary>
    ''' A pause detaches both handlers; StartDownload attaches them again when the download is
    ''' resumed.
    ''' </summary>
    Private Sub clAutoUpdater_Paused(ByVal sender As Object, ByVal e As EventArgs)
        If sender IsNot Nothing AndAlso TypeOf sender Is Downloader Then
            RemoveHandler Me.Paused, AddressOf Me.clAutoUpdater_Paused
            RemoveHandler Me.Ended, AddressOf Me.clAutoUpdater_Ended
        End If
    End Sub

    ''' <summary>
    ''' Routes dialog answers by event ID. A Yes on 300 or 303 starts the download. A Yes on 301 or
    ''' 321 arms autostart only if the application is closing. A Yes on 302 does the same, but only
    ''' after the new product code is registered. A Yes on 307 or 327 pauses a working download. Any
    ''' other answer on 300 or 303 clears UpdatesAvailable.
    ''' </summary>
    Private Sub priUserAction(ByVal iIDRif As Integer, ByVal iRisp As enMsgBoxResult)
        If iRisp = enMsgBoxResult.Yes Then
            Select Case iIDRif
                Case 300, 303
                    Me.StartDownload()
                Case 301, 321
                    If BaseApp.Current.MustClose Then
                        Me.UpdatesAutostart = True
                    End If
                Case 302
                    If cWasabiGUI.OnRegisterNewProductWasabi(My.Settings.UpdatePatchCP, My.Settings.UpdatePatchRilascio) Then
                        If BaseApp.Current.MustClose Then
                            Me.UpdatesAutostart = True
                        End If
                    End If
                Case 307, 327
                    If Me.State = enDownloaderState.Working Then
                        PauseDownload()
                    End If
            End Select
        Else
            Select Case iIDRif
                Case 300, 303
                    Me.UpdatesAvailable = False
            End Select
        End If
    End Sub

    Private Sub CurrentDomain_ProcessExit(ByVal sender As Object, ByVal e As EventArgs)
        If Me.UpdatesAutostart Then
            ' Clearing the flag through the property also unsubscribes from ProcessExit before the
            ' installer launches.
            Me.UpdatesAutostart = False
            If Not Me.ApplyPatch(Me.LocalFile) Then
                BaseApp.Current.EventMan.Display()
            End If
        End If
    End Sub
#End Region

#Region "Routine Sincrone"
    ''' <summary>
    ''' Runs on the background thread. A failed directory listing jumps to the outer Catch. A failed
    ''' timestamp query leaves the date as Nothing, which forces a download of the list.
    ''' UpdateLastCheck is saved only when no update is needed, so a list that still offers updates
    ''' is read again on every check.
    ''' </summary>
    Private Sub priRemoteListDownload(ByVal objVerbose As Object)
        Dim boVerbose As Boolean = CType(objVerbose, Boolean)

        Try
            My.Settings.UpdatePatchFile = String.Empty

            Dim dtFileDate As Date = Nothing
            Dim ftpsend As FtpWebRequest = priGetRequest()
            ftpsend.Method = System.Net.WebRequestMethods.Ftp.ListDirectory
            Using response As FtpWebResponse = CType(ftpsend.GetResponse(), FtpWebResponse)
            End Using


            Try
                ftpsend = priGetRequest()
                ftpsend.Method = System.Net.WebRequestMethods.Ftp.GetDateTimestamp

                Using response As FtpWebResponse = CType(ftpsend.GetResponse(), FtpWebResponse)
                    dtFileDate = response.LastModified
                End Using
            Catch ex As Exception
                dtFileDate = Nothing
            End Try

            If dtFileDate = Nothing Or dtFileDate <> My.Settings.UpdateLastCheck Then
                ftpsend = priGetRequest()
                ftpsend.Method = System.Net.WebRequestMethods.Ftp.DownloadFile

                Using response As FtpWebResponse = CType(ftpsend.GetResponse(), FtpWebResponse)
                    Using responseStream As IO.Stream = response.GetResponseStream()
                        Me.dsAutoUpdater.Clear()
                        Me.dsAutoUpdater.ReadXml(responseStream)
                        responseStream.Close()
                    End Using
                End Using

                Me.lisUpdateNeed = New List(Of clCodiceProdotto)
                ' lisUpdateNeed is filled only when SetCPRemoteList accepts the table; otherwise
                ' it stays empty and the list is treated as offering no updates.
                If cWasabiGUI.Wasabi.SetCPRemoteList(Me.RemoteList) Then
                    Me.sUpdateNeed = cWasabiGUI.Wasabi.GetCPRemoteNeed(Me.lisUpdateNeed)
                End If

                Dim iCount As Integer = Me.lisUpdateNeed.Count
                If iCount > 0 Then
                    ' The last needed release is the target; with three needed releases, the third
                    ' one is the one stored and downloaded.
                    My.Settings.UpdatePatchCP = Me.lisUpdateNeed(iCount - 1).ToString
                    My.Settings.UpdatePatchRilascio = Me.lisUpdateNeed(iCount - 1).DataRilascio
                    My.Settings.Save()
                    Me.CPUltimo = New clCodiceProdotto(My.Settings.UpdatePatchCP, My.Settings.UpdatePatchRilascio)
                    Me.CPUltimo.URL = Me.lisUpdateNeed(iCount - 1).URL
                    Me.URL = Me.CPUltimo.URL

                    Me.AskStartDownload()
                    Me.UpdatesAvailable = True
                Else
                    My.Settings.UpdateLastCheck = dtFileDate
                    My.Settings.Save()

                    Me.UpdatesAvailable = False

                    If boVerbose Then
                        If BaseApp.Current.EventMan.Generate(308) Then
                            BaseApp.Current.EventMan.Display(New deleEventDisplayAsyncronous(AddressOf Me.priUserAction))
                        End If
                    End If
                End If

                If Me.sUpdateNeed = String.Empty Then Me.sUpdateNeed = BaseApp.GetString("Nessuna informazione disponibile!")
            Else
                Me.UpdatesAvailable = False

                If boVerbose Then
                    If BaseApp.Current.EventMan.Generate(308) Then
                        BaseApp.Current.EventMan.Display(New deleEventDisplayAsyncronous(AddressOf Me.priUserAction))
                    End If
                End If
            End If
        Catch ex As Exception
            If boVerbose Then
                If BaseApp.Current.EventMan.Generate(308, ex) Then
                    BaseApp.Current.EventMan.Display(New deleEventDisplayAsyncronous(AddressOf Me.priUserAction))
                End If
            End If
        End Try


    End Sub
#End Region

#Region "Routine Private"
    ''' <summary>
    ''' Builds a fresh request for each call, because an FtpWebRequest serves only one response. It
    ''' points at the product's x64.xml at the server root and has a 30-second timeout.
    ''' </summary>
    Private Function priGetRequest() As FtpWebRequest
        Dim wr As FtpWebRequest = CType(WebRequest.Create("ftp://" & Me.ServerName & "/" & BaseApp.Current.ProductInternalCode & "x64.xml"), FtpWebRequest)
        Dim rnc As New NetworkCredential(Me.Login, Me.Password)
        wr.Timeout = 30000
        wr.Credentials = rnc

        Return wr
    End Function
#End Region

#Region "Init"
    Public Sub New(ByVal cWasabiGUINew As clWasabiGUI)
        Me.cWasabiGUI = cWasabiGUINew
        Me.sUpdateNeed = String.Empty
        Me.lisUpdateNeed = Nothing
        Me.thrRemoteListDownload = Nothing
        Me.CPUltimo = Nothing
        Me.boUpdatesAutostart = False
        Me.sLogin = "FTP_LOGIN"
        Me.sPassword = "FTP_PASSWORD"
        Me.sServerName = "updates.example"
        Me.ds = Nothing
        ' Routes every dialog answer shown with deleUserAction to priUserAction.
        Me.deleUserAction = New deleEventDisplayAsyncronous(AddressOf Me.priUserAction)
    End Sub
#End Region

#Region "IDisposable Support"
    ''' <summary>
    ''' Aborts a list thread that is still running; disposedValue is set only on the disposing path.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                Me.disposedValue = True

                If (Me.thrRemoteListDownload IsNot Nothing) AndAlso Me.thrRemoteListDownload.IsAlive Then
                    Me.thrRemoteListDownload.Abort()
                    Me.thrRemoteListDownload = Nothing
                End If
            End If
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
End Namespace
