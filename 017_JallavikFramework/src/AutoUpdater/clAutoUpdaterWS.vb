' Implements an auto-updater that works through the GUI object handed to the constructor: when
' that GUI reports the licence key status, CheckUpdates sends the licence key, product code and
' system information to the web service, and the completion handler takes the last row of the
' returned update list as the wanted version and prompts the user. A "Yes" answer calls
' StartDownload twice in sequence: the first call asks the server for a download URL, and the
' reply handler stores it and calls StartDownload again to resume a matching download task or add
' a new one. Download state, product code, release date, type and patch file are kept in
' clAutoUpdaterSettings and saved to the registry, so later checks, the Ended handler and the
' process-exit handler can find and apply the downloaded patch. The operation mode read at
' construction chooses between the 001 and 002 service calls for both the check and the download
' request.
Imports System.ServiceModel

Imports Jallavik.Framework.Core
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Nduja

Imports Jallavik.Framework.Nduja.Service
Imports Jallavik.Framework.Data.JSON


Namespace Jallavik.Framework.AutoUpdater

    ''' <summary>
    ''' Autoupdater implementation based on Jallavik.Framework.Nduja.clBaseNdujaGUI GUI component( e.g. clNDujaGUI i.e. JallavikPortalGUI ).
    ''' Every task is Nduja server ( jallavikportal.dll connection ) linked
    ''' </summary>
    ''' <remarks></remarks>
    Public Class clAutoUpdaterWS
        Inherits absAutoupdater
#Region " Constants, Enums and Types "
#End Region

#Region " Class Fields "
        ''' <summary>
        ''' GUI object that supplies the licence row, the service client, the configuration, the
        ''' product code and the ForceEventDisplay flag; it is set once in the constructor, which
        ''' subscribes to its key-status event at once, so it must not be Nothing.
        ''' </summary>
        Private cSpicyGUI As clBaseNdujaGUI         'Spicy GUI Parent of autoupdater
        ''' <summary>
        ''' Version code taken from the last row of the server's update list; a trailing "P" selects
        ''' the zip patch path in DefaultLocalFile and the CRC listing in StartDownload, and the
        ''' value is cleared when a download ends.
        ''' </summary>
        Private sWantedProductCode As String 'Product code to install
        ''' <summary>
        ''' Release date paired with the wanted code; it is MinValue at construction and after a
        ''' download ends, and the epoch when the server list is empty, which decides the "&gt;="
        ''' test against the saved download date in priCheckUpdatesResult.
        ''' </summary>
        Private dtWantedProductCodeReleaseDate As DateTime 'Release date of product code to install
        'Internal auto - update
        Private boUpdatesAutostart As Boolean   'Start updates after CLI shutdown
        ''' <summary>
        ''' Backing field for the lazily created Settings; every other member goes through the
        ''' Settings property.
        ''' </summary>
        Private cSettings As clAutoUpdaterSettings 'Class with autoupdater settings
        ''' <summary>
        ''' True only when the trimmed "OperationMode" configuration value equals exactly "UPDATE
        ''' ONLY"; it switches both service calls to the 001 variants, and GET_UPDATE_001 is sent
        ''' without system information.
        ''' </summary>
        Private boFlagUpdatesOnly As Boolean     'If licence operation mode is "updates only"
        ''' <summary>
        ''' Starts as Unknown and is changed only by the key-status handler; CheckUpdates makes no
        ''' service call unless it is Valid.
        ''' </summary>
        Private byNdujaKeyStatus As enNdujaKeyStatus    'Licence status
#End Region

#Region " Class Events "
#End Region

#Region " Shadow events "
#End Region

#Region " Class Properties "
        ''' <summary>
        ''' Gives the authentication code that is passed as the first argument of every service call
        ''' in this class.
        ''' </summary>
        Friend ReadOnly Property SpicyGUIParent() As clBaseNdujaGUI
            Get
                Return Me.cSpicyGUI
            End Get
        End Property
        Public ReadOnly Property LicenceKey() As String
            Get
                ' Reads the "CHIAVE" column of the GUI's licence row; a missing GUI, a missing row
                ' or a DBNull value all give an empty string, which CheckUpdates treats as licence
                ' data not loaded.
                Dim sLicenceKey As String = String.Empty
                If Me.cSpicyGUI IsNot Nothing Then
                    Dim rLicenceKey As DataRow = Me.cSpicyGUI.LicenceRow
                    If rLicenceKey IsNot Nothing Then
                        sLicenceKey = If(rLicenceKey.IsNull("CHIAVE"), String.Empty, _
                                         rLicenceKey("CHIAVE").ToString)
                    End If
                End If

                Return sLicenceKey
            End Get
        End Property
        Public ReadOnly Property WantedProductCode() As String
            Get
                Return sWantedProductCode
            End Get
        End Property
        Public ReadOnly Property WantedProductCodeReleaseDate() As DateTime
            Get
                Return Me.dtWantedProductCodeReleaseDate
            End Get
        End Property
        Public Property UpdatesAutostart() As Boolean
            Get
                Return Me.boUpdatesAutostart
            End Get
            Set(ByVal boUpdatesAutostartNew As Boolean)
                ' Acting only on a real change keeps the ProcessExit subscription in step with the
                ' flag: setting True twice adds the handler once, and setting False removes the
                ' one subscription.
                If (boUpdatesAutostartNew <> Me.boUpdatesAutostart) Then

                    If boUpdatesAutostartNew = True Then

                        AddHandler AppDomain.CurrentDomain.ProcessExit, _
                                   AddressOf Me.CurrentDomain_ProcessExit

                        Me.boUpdatesAutostart = True

                    Else

                        RemoveHandler AppDomain.CurrentDomain.ProcessExit, _
                                      AddressOf Me.CurrentDomain_ProcessExit

                        Me.boUpdatesAutostart = False

                    End If
                End If
            End Set
        End Property
        Public ReadOnly Property Settings() As clAutoUpdaterSettings
            Get

                ' Created on first use with the class name string; values written through it reach
                ' later runs only after SaveToRegistry.
                If (Me.cSettings Is Nothing) Then

                    cSettings = New clAutoUpdaterSettings("clAutoUpdaterWS")

                End If
                Return cSettings
            End Get
        End Property

        Public Overrides ReadOnly Property LocalFile() As String
            Get
                ' While PauseDownload waits for the paused notification, UPDDownloader is Nothing,
                ' so this returns an empty string during that window.
                If (Me.UPDDownloader IsNot Nothing) Then

                    Return Me.UPDDownloader.LocalFile

                End If

                Return String.Empty
            End Get
        End Property
        Public Overrides ReadOnly Property DefaultLocalFile() As String
            Get
                Dim sDefaultLocalFile As String

                ' Example: wanted code "…P" gives DefaultLocalFolder\Patch-<internal code>.zip,
                ' and any other code, or an empty one, gives Update-<internal code>.exe;
                ' StartDownload derives UpdateType ZIP or EXE from this extension, and that later
                ' decides whether the Ended handler unzips.
                If (Not String.IsNullOrEmpty(Me.WantedProductCode) AndAlso Me.WantedProductCode.EndsWith("P")) Then
                    sDefaultLocalFile = Me.DefaultLocalFolder & "\Patch-" & BaseApp.Current.ProductInternalCode & ".zip"
                Else
                    sDefaultLocalFile = Me.DefaultLocalFolder & "\Update-" & BaseApp.Current.ProductInternalCode & ".exe"
                End If

                Return sDefaultLocalFile
            End Get
        End Property
        Public ReadOnly Property FlagUpdatesOnly() As Boolean
            Get
                Return Me.boFlagUpdatesOnly
            End Get
        End Property

        Public ReadOnly Property NdujaKeyStatus() As enNdujaKeyStatus
            Get
                Return Me.byNdujaKeyStatus
            End Get
        End Property
#End Region

#Region " Class Methods "

        ''' <summary>
        ''' Returns True only when the key is valid and the asynchronous request was sent; the real
        ''' outcome arrives in a completion handler, while a non-empty key with a non-Valid status
        ''' returns False without any event.
        ''' </summary>
        Public Overrides Function CheckUpdates(ByVal boForceEventDisplay As Boolean) As Boolean
            Dim boResult = False

            ' Stored on the GUI because the completion handlers run later and read this flag to
            ' decide whether queued events are shown.
            cSpicyGUI.ForceEventDisplay = boForceEventDisplay
            Try
                'Error if LicenceKey is not defined ( not auto testable )
                Dim sLicenceKey As String = Me.LicenceKey

                ' An empty key generates a licence-loading event and returns False, and the
                ' key-status handler then shows the events if display is forced.
                If (Not String.IsNullOrEmpty(sLicenceKey)) Then

                    If (Me.NdujaKeyStatus = enNdujaKeyStatus.Valid) Then

                        ' True adds CRC values of the application folder's files to the JSON sent
                        ' to the server.
                        Dim sSysInfo As String = Me.priGetSystemInformation(True)

                        Dim sProductCode = Me.cSpicyGUI.Nduja.ProductCode

                        ' Set before the request is sent, so True here means "check requested",
                        ' not "updates found".
                        boResult = True

                        'REAL CHECK ==> BEGIN

                        Try

                            'Validation of Settings for users that do updates using older versions
                            If (Me.Settings.UpdateInstallState = "Ended" _
                                    And Me.Settings.UpdateProductCode = sProductCode) Then
                                'Patch already applied( should be archieved in also in database, but... )
                                Me.Settings.UpdateInstallState = "Completed"

                                ' Reached when an earlier run left state "Ended" for the product
                                ' code now running, meaning that update is already installed: the
                                ' state becomes "Completed" and the leftover file is deleted, so
                                ' priCheckUpdatesResult will not prompt for it again; any error
                                ' here is ignored so the online check still goes ahead.
                                If (IO.File.Exists(Me.Settings.UpdatePatchFile)) Then
                                    IO.File.Delete(Me.Settings.UpdatePatchFile)
                                End If

                                Me.Settings.SaveToRegistry()

                            End If

                        Catch ex As Exception
                            'nop
                        End Try

                        'Check updates on ndujaserver
                        If Me.FlagUpdatesOnly Then
                            ' The handler is attached just before the asynchronous call and
                            ' removed inside the handler itself, so each request is answered by
                            ' one handler call.
                            AddHandler Me.cSpicyGUI.Service.CHECK_UPDATES_001Completed, AddressOf cService_CHECK_UPDATES_001_Completed
                            Me.cSpicyGUI.Service.CHECK_UPDATES_001Async(Me.SpicyGUIParent.AuthenticationCode, sLicenceKey, sProductCode, sSysInfo)
                        Else
                            AddHandler Me.cSpicyGUI.Service.CHECK_UPDATES_002Completed, AddressOf cService_CHECK_UPDATES_002_Completed
                            Me.cSpicyGUI.Service.CHECK_UPDATES_002Async(Me.SpicyGUIParent.AuthenticationCode, sLicenceKey, sProductCode, sSysInfo)
                        End If
                        'REAL CHECK <== END

                    End If
                Else

                    ' Licence key missing: only an event is queued, and nothing is sent to the
                    ' server.
                    BaseApp.Current.EventMan.Generate(88116, _
                                                    BaseApp.GetString("Non è stato possibile caricare le informazioni di licenza."))

                End If
            Catch exErr As Exception

                ' Any exception while preparing or sending the request is turned into an event and
                ' a False result.
                boResult = False
                BaseApp.Current.EventMan.Generate(322, exErr)

            End Try

            Return boResult
        End Function

        ''' <summary>
        ''' Start downloading last version of application or apply downloaded patch
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function StartDownload() As Boolean
            ' False is returned only on an exception; in both branches True means a request was
            ' sent or a download task was started.
            Dim boResult As Boolean = False
            Try
                ' An empty URL means the server has not yet supplied a download location: this
                ' branch only asks for one, and priGetUpdateResult then stores the URL and calls
                ' StartDownload again, which enters the Else branch.
                If String.IsNullOrEmpty(Me.URL) Then
                    'Il download non è ancora partito
                    'Parte il download, se necessario, di un aggiornamento di un programma o della patch dell'ultima versione.
                    If Me.FlagUpdatesOnly Then
                        AddHandler Me.cSpicyGUI.Service.GET_UPDATE_001Completed, AddressOf cService_GET_UPDATE_001_Completed
                        Me.cSpicyGUI.Service.GET_UPDATE_001Async(Me.SpicyGUIParent.AuthenticationCode, _
                                                          Me.LicenceKey, _
                                                          Me.WantedProductCode)
                    Else
                        ' File CRCs are sent only for patch codes, those ending in "P", because a
                        ' patch depends on the installed files.
                        Dim sSysInfo As String = Me.priGetSystemInformation(Me.WantedProductCode.EndsWith("P"))

                        AddHandler Me.cSpicyGUI.Service.GET_UPDATE_002Completed, AddressOf cService_GET_UPDATE_002_Completed
                        Me.cSpicyGUI.Service.GET_UPDATE_002Async(Me.SpicyGUIParent.AuthenticationCode, _
                                                          Me.LicenceKey, _
                                                          Me.WantedProductCode, _
                                                          sSysInfo)
                    End If
                    boResult = True

                Else
                    ' Index of the last task; the loop runs backwards, so the most recently added
                    ' matching task is the one resumed.
                    Dim iTaskCount As Integer = MyDownloader.Core.DownloadManager.Instance.Downloads.Count - 1
                    Dim boTaskFound = False
                    'Check if a valid download task exists.
                    AddHandler Me.Ended, AddressOf Me.clAutoUpdaterWS_Ended
                    AddHandler Me.Paused, AddressOf Me.clAutoUpdaterWS_Paused
                    Me.Persister.PauseSaving = False
                    For i As Integer = iTaskCount To 0 Step -1
                        Dim Downloader As MyDownloader.Core.Downloader = MyDownloader.Core.DownloadManager.Instance.Downloads(i)
                        ' Tasks are matched by the same description string set when a task is
                        ' created below, so a download begun earlier for the same version is
                        ' resumed instead of restarted.
                        If Downloader.TaskDescription = "AutoupdateWS-" & Me.WantedProductCode Then
                            'Assign Download Task to web Client
                            Me.UPDDownloader = Downloader

                            ' The server may hand out a different URL on each request; the stored
                            ' location is rewritten, with the licence key as login and an empty
                            ' password, only when it differs.
                            If Me.UPDDownloader.ResourceLocation.URL <> Me.URL Then
                                With Me.UPDDownloader.ResourceLocation
                                    .Authenticate = False
                                    .Login = Me.LicenceKey
                                    .Password = String.Empty
                                    .URL = Me.URL
                                    .ProtocolProviderType = GetType(Legacy.HttpProtocolProviderWithBasicAuthorization).AssemblyQualifiedName
                                End With
                            End If

                            ' The resumed task keeps its original creation time, which goes into
                            ' the log, while StartedDateTime restarts from now.
                            Me.UPDDownloader.Start()
                            Me.Log = BaseApp.GetStringFormat("Ripreso il download iniziato in data {0}", Me.UPDDownloader.CreatedDateTime)
                            Me.StartedDateTime = Now
                            Me.EndedDateTime = Nothing

                            boTaskFound = True
                            Exit For
                        End If

                    Next i

                    ' No task matched: a new one is added with DefaultLocalFile as its target
                    ' path, so the file extension reflects the wanted code.
                    If Not boTaskFound Then
                        'Begin new download
                        Dim rlLocation As New MyDownloader.Core.ResourceLocation
                        With rlLocation
                            .Authenticate = False
                            .Login = Me.LicenceKey
                            .Password = String.Empty
                            .URL = Me.URL
                            .ProtocolProviderType = GetType(Legacy.HttpProtocolProviderWithBasicAuthorization).AssemblyQualifiedName
                        End With
                        Me.UPDDownloader = MyDownloader.Core.DownloadManager.Instance.Add(rlLocation, _
                                                                                          Nothing, _
                                                                                          Me.DefaultLocalFile, _
                                                                                          4, _
                                                                                          True)
                        ' Set right after creation so a later StartDownload for the same wanted
                        ' code finds and resumes this task.
                        Me.UPDDownloader.TaskDescription = "AutoupdateWS-" & Me.WantedProductCode
                        Me.Log = BaseApp.GetStringFormat("Inizio download aggiornamenti da {0}", rlLocation.URL.ToString)
                        Me.StartedDateTime = Now
                        Me.EndedDateTime = Nothing
                    End If


                    'Persist new update parameters
                    Me.Settings.UpdatePatchFile = String.Empty
                    ' The download parameters are saved before it completes, with the patch file
                    ' left empty until the Ended handler fills it, so a later run can tell a
                    ' download in progress from one that has ended.
                    Me.Settings.UpdateInstallState = "Downloading"
                    Me.Settings.UpdateProductCode = Me.WantedProductCode
                    Me.Settings.UpdateProductCodeReleaseDate = Me.WantedProductCodeReleaseDate
                    ' Example: a target ending in "Patch-<code>.zip" gives "ZIP" and one ending in
                    ' ".exe" gives "EXE"; the Ended handler branches on this value.
                    Me.Settings.UpdateType = If(Me.DefaultLocalFile.ToUpperInvariant.EndsWith(".ZIP"), "ZIP", "EXE")
                    Me.Settings.SaveToRegistry()

                    boResult = True

                End If
            Catch exErr As Exception
                boResult = False
                BaseApp.Current.EventMan.Generate(322, exErr)
            End Try


            Return boResult
        End Function

        ''' <summary>
        ''' Detaches the task from UPDDownloader before pausing it, then waits for that same task to
        ''' report Paused before reattaching it, copying its state and raising OnPaused; any
        ''' exception is ignored.
        ''' </summary>
        Public Overrides Sub PauseDownload()

            Try

                'The instance that do the task in background ( and isn't associated with download target file )
                Dim tgTask As MyDownloader.Core.Downloader = Me.UPDDownloader
                ' Declared as Nothing first so the lambda can refer to its own delegate and
                ' unsubscribe itself.
                Dim deleUpdDownloaderState As EventHandler = Nothing
                deleUpdDownloaderState = Sub(sender As Object, e As EventArgs)
                                             ' Other state changes, or a sender other than this
                                             ' task, are ignored, so the handler stays subscribed
                                             ' until the Paused state arrives.
                                             If sender Is tgTask AndAlso tgTask.State = MyDownloader.Core.DownloaderState.Paused Then
                                                 RemoveHandler tgTask.StateChanged, deleUpdDownloaderState
                                                 Me.UPDDownloader = tgTask
                                                 Me.State = tgTask.State
                                                 Me.OnPaused()
                                             End If
                                         End Sub

                'IMPORTANTE: la chiamata ad operazioni lente legati all'operazione di stop download devono essere eseguite in modo asincrono
                'perchè se avvengono all'interno di questa procedura, non si ottiene mai l'evento di download stoppato
                Me.Persister.PauseSaving = False
                ' Cleared so LocalFile and other readers see no active download while the pause is
                ' in progress.
                Me.UPDDownloader = Nothing
                ' Subscribed before Pause is called, so a state change raised during the Pause
                ' call itself is not missed.
                AddHandler tgTask.StateChanged, deleUpdDownloaderState
                tgTask.Pause()

            Catch

            End Try

        End Sub

        ''' <summary>
        ''' Both overloads ignore their extra arguments and use the same pause path.
        ''' </summary>
        Public Overrides Sub PauseDownload(ByVal boNonInsistere As Boolean)
            Me.PauseDownload()
        End Sub

        Public Overrides Sub PauseDownload(ByVal boNonInsistere As Boolean, ByVal frm As System.Windows.Forms.Form)
            Me.PauseDownload()
        End Sub

        ''' <summary>
        ''' Returns False without trying when the launcher is not running; on any False result the
        ''' download folder is opened so the file is at hand for the user.
        ''' </summary>
        Public Overrides Function ApplyPatch(ByVal sFileName As String) As Boolean
            Dim boResult = False

            Try
                ' The launcher must already be running, because the patch file is run through it
                ' rather than started directly.
                If Me.Launcher.IsLaunched Then
                    boResult = Me.Launcher.LaunchFile(sFileName)
                End If

            Catch exErr As Exception
                boResult = False

                BaseApp.Current.EventMan.Generate(312, exErr, sFileName)


            Finally
                If Not boResult Then
                    'In error case
                    BaseApp.OpenURL(Me.DefaultLocalFolder)

                End If
            End Try

            Return boResult
        End Function

        ''' <summary>
        ''' The base class deletes the patch from disk; clearing URL makes the next StartDownload
        ''' ask the server for a new location, and the registry values are reset and saved so later
        ''' checks no longer prompt for the deleted patch.
        ''' </summary>
        Public Overrides Function DeletePatch() As enMsgBoxResult
            'Perform patch deletion from disk
            Dim boOutcome As enMsgBoxResult = MyBase.DeletePatch
            'Reassign settings
            Me.URL = String.Empty
            With Me.Settings
                'Set default values of registry entries
                .SetDefaultValues()
                'Save values to registry
                .SaveToRegistry()
            End With

            Return boOutcome
        End Function

        ''' <summary>
        ''' Uses the patch path saved in the registry rather than the current download's file.
        ''' </summary>
        Public Overrides Function AskApplyPatch() As Boolean
            Return AskApplyPatch(Me.Settings.UpdatePatchFile)
        End Function

        ''' <summary>
        ''' Builds a dictionary of system details, optionally adds CRC values of the application
        ''' files, and returns it as JSON, or an empty string if serialization fails.
        ''' </summary>
        Private Function priGetSystemInformation(ByVal boFlagCRC As Boolean) As String
            Dim oSysInfo As Dictionary(Of String, Object) = Nothing
            Dim sRetVal = String.Empty
            Try
                ' If GetSystemInformation returns something other than this dictionary type, the
                ' cast throws and the catch block starts a new dictionary holding only the
                ' exception text.
                Using ed As New EventDumper.clEventDumper
                    oSysInfo = CType(ed.GetSystemInformation, Dictionary(Of String, Object))
                End Using
            Catch ex As Exception
                If (oSysInfo Is Nothing) Then
                    oSysInfo = New Dictionary(Of String, Object)
                End If
                oSysInfo.Add("clAutoUpdaterWS.Exception", ex.ToString)
            End Try

            'Get file element list.
            If boFlagCRC Then
                Dim oFileElements As Dictionary(Of String, String) = Nothing
                ' Covers a dumper that returned Nothing without throwing, so the keys below always
                ' have a dictionary to go into.
                If (oSysInfo Is Nothing) Then
                    oSysInfo = New Dictionary(Of String, Object)(2)
                End If

                Try
                    Dim oCRC As New clCRC32
                    ' Any CRC failure is ignored here; the Finally block still records the
                    ' platform and a file count, 0 when no CRC map was produced.
                    oFileElements = CType(oCRC.GetCRC32FromPath(My.Application.Info.DirectoryPath, True), Dictionary(Of String, String))
                Catch
                    'nop
                Finally
                    ' Example: with no CRC data the JSON gains "CurrentVersion.Platform":"Any" and
                    ' "CurrentVersion.Files.Count":0 and no CRC32 entry.
                    oSysInfo.Add("CurrentVersion.Platform", "Any")
                    If (oFileElements IsNot Nothing AndAlso oFileElements.Count > 0) Then
                        oSysInfo.Add("CurrentVersion.Files.Count", oFileElements.Count)
                        oSysInfo.Add("CurrentVersion.Files.CRC32", oFileElements)
                    Else
                        oSysInfo.Add("CurrentVersion.Files.Count", 0)
                    End If
                End Try
            End If

            Try
                Dim jsonParams As New Data.JSON.JSONParameters
                ' The escape option for key strings is turned on only when CRC data is included,
                ' tying it to the file-path keys of the CRC map.
                jsonParams.UseEscapeCharacterInKeyStrings = boFlagCRC

                sRetVal = Data.JSON.JSON.Instance.ToJSON(oSysInfo, jsonParams)
            Catch
                sRetVal = String.Empty
            End Try


            Return sRetVal
        End Function


#Region " cService events handlers "

        ''' <summary>
        ''' Unsubscribes itself through the sender, so it runs once per request; if the sender is
        ''' not the expected client type, the handler stays attached.
        ''' </summary>
        Private Sub cService_CHECK_UPDATES_002_Completed(ByVal sender As Object, ByVal e As Service.CHECK_UPDATES_002CompletedEventArgs)
            Dim cService As Service.jallavikwsdlPortTypeClient = TryCast(sender, Service.jallavikwsdlPortTypeClient)
            If cService IsNot Nothing Then
                RemoveHandler cService.CHECK_UPDATES_002Completed, AddressOf cService_CHECK_UPDATES_002_Completed
            End If
            ' On success the raw reply goes to priCheckUpdatesResult; on failure the error becomes
            ' an event, shown only when display is forced.
            If e.Error Is Nothing Then
                priCheckUpdatesResult(e.Result)
            Else
                BaseApp.Current.EventMan.Generate(322, e.Error)
                If (Me.cSpicyGUI.ForceEventDisplay) Then
                    BaseApp.Current.EventMan.Display()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same flow as the 002 handler, for the request sent in "UPDATE ONLY" mode.
        ''' </summary>
        Private Sub cService_CHECK_UPDATES_001_Completed(ByVal sender As Object, ByVal e As Service.CHECK_UPDATES_001CompletedEventArgs)
            Dim cService As Service.jallavikwsdlPortTypeClient = TryCast(sender, Service.jallavikwsdlPortTypeClient)
            If cService IsNot Nothing Then
                RemoveHandler cService.CHECK_UPDATES_001Completed, AddressOf cService_CHECK_UPDATES_001_Completed
            End If
            If e.Error Is Nothing Then
                priCheckUpdatesResult(e.Result)
            Else
                BaseApp.Current.EventMan.Generate(322, e.Error)
                If (Me.cSpicyGUI.ForceEventDisplay) Then
                    BaseApp.Current.EventMan.Display()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Works only when GetWebServiceError returns 0 for the reply; otherwise queued events are
        ''' shown if display is forced.
        ''' </summary>
        Private Sub priCheckUpdatesResult(ByVal sReturnString As String)
            If (Me.cSpicyGUI.GetWebServiceError(sReturnString) = 0) Then
                Dim dsNextVersion As DataSet = Me.cSpicyGUI.Nduja.ParseUpdateList(sReturnString)
                ' The last row of UpdateList is treated as the version to install; a missing table
                ' or an empty list clears the wanted code and sets the date to the epoch.
                If dsNextVersion IsNot Nothing AndAlso dsNextVersion.Tables.Contains("UpdateList") AndAlso dsNextVersion.Tables("UpdateList").Rows.Count > 0 Then
                    Dim dr As DataRow = dsNextVersion.Tables("UpdateList").Rows(dsNextVersion.Tables("UpdateList").Rows.Count - 1)
                    Me.sWantedProductCode = dr("VERSIONE").ToString()
                    Me.dtWantedProductCodeReleaseDate = CDate(dr("DATA_RILASCIO"))
                Else
                    Me.sWantedProductCode = String.Empty
                    ' With the epoch date, any saved download date later than it passes the ">="
                    ' test below, so an earlier unapplied download can still be offered.
                    Me.dtWantedProductCodeReleaseDate = New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)
                End If

                'Check for previously downloaded patch file and prompt
                If Me.Settings.UpdateInstallState = "Ended" _
                  And Not String.IsNullOrEmpty(Me.Settings.UpdatePatchFile) _
                  And Me.Settings.UpdateProductCode <> Me.cSpicyGUI.Nduja.ProductCode _
                  And Me.Settings.UpdateProductCodeReleaseDate >= Me.WantedProductCodeReleaseDate Then
                    'An update was downloaded but is ended and is newer that last update ...
                    If IO.File.Exists(Me.Settings.UpdatePatchFile) Then
                        ' A finished download exists for another product code than the running one
                        ' and is at least as recent as the server's latest: it is offered instead
                        ' of starting a new check flow, and the method returns here.
                        Me.AskApplyPatch(Me.Settings.UpdatePatchFile)
                        Return
                    End If
                End If

                'Get new widh version is found then progress and aggiornamento
                If (Me.cSpicyGUI.Nduja.InfoUpdateList(dsNextVersion)) Then
                    ' Reads the same last row again, so the wanted code and date match what the
                    ' user is asked about.
                    Dim dr As DataRow = dsNextVersion.Tables("UpdateList").Rows(dsNextVersion.Tables("UpdateList").Rows.Count - 1)
                    Me.sWantedProductCode = dr("VERSIONE").ToString()
                    Me.dtWantedProductCodeReleaseDate = CDate(dr("DATA_RILASCIO"))
                    ' Shows the queued message with deleUserAction, so the user's answer reaches
                    ' User_MessageBox_Action.
                    BaseApp.Current.EventMan.Display(Me.deleUserAction)
                End If

            ElseIf (Me.cSpicyGUI.ForceEventDisplay) Then
                ' A service-level error in the reply is shown only when display is forced.
                BaseApp.Current.EventMan.Display()
            End If
        End Sub

        ''' <summary>
        ''' Unsubscribes itself and passes a successful reply to priGetUpdateResult, which continues
        ''' the download started by StartDownload.
        ''' </summary>
        Private Sub cService_GET_UPDATE_002_Completed(ByVal sender As Object, ByVal e As Service.GET_UPDATE_002CompletedEventArgs)
            Dim cService As Service.jallavikwsdlPortTypeClient = TryCast(sender, Service.jallavikwsdlPortTypeClient)
            If cService IsNot Nothing Then
                RemoveHandler cService.GET_UPDATE_002Completed, AddressOf Me.cService_GET_UPDATE_002_Completed
            End If

            If e.Error Is Nothing Then
                Me.priGetUpdateResult(e.Result)
            Else
                BaseApp.Current.EventMan.Generate(322, e.Error)
                If (Me.cSpicyGUI.ForceEventDisplay) Then
                    BaseApp.Current.EventMan.Display()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same flow as the 002 handler, for the download request sent in "UPDATE ONLY" mode.
        ''' </summary>
        Private Sub cService_GET_UPDATE_001_Completed(ByVal sender As Object, ByVal e As Service.GET_UPDATE_001CompletedEventArgs)
            Dim cService As Service.jallavikwsdlPortTypeClient = TryCast(sender, Service.jallavikwsdlPortTypeClient)
            If cService IsNot Nothing Then
                RemoveHandler cService.GET_UPDATE_001Completed, AddressOf Me.cService_GET_UPDATE_001_Completed
            End If

            If e.Error Is Nothing Then
                Me.priGetUpdateResult(e.Result)
            Else
                BaseApp.Current.EventMan.Generate(322, e.Error)
                If (Me.cSpicyGUI.ForceEventDisplay) Then
                    BaseApp.Current.EventMan.Display()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Returns True only when the reply has no service error, parses to a JSON string and the
        ''' following StartDownload succeeds.
        ''' </summary>
        Private Function priGetUpdateResult(ByVal sReturnString As String) As Boolean
            Dim boResult As Boolean = False

            If (Me.cSpicyGUI.GetWebServiceError(sReturnString) = 0) Then

                ' Only a bare JSON string is used as the URL; any other parsed shape leaves URL
                ' unchanged and the result False.
                Dim oResult = Data.JSON.JSON.Instance.Parse(sReturnString)

                If (TypeOf (oResult) Is String) Then
                    Me.URL = oResult.ToString

                    If (Not Me.URL.StartsWith("ftp://")) Then
                        If (Not Me.URL.StartsWith("https://") AndAlso Not Me.URL.StartsWith("http://")) Then
                            Me.URL = "http://" & Me.URL
                        End If
                    End If

                    ' URL is now non-empty, so this call takes the branch that resumes or creates
                    ' the download task.
                    boResult = Me.StartDownload()
                End If

            End If

            ' On any failure the queued events are shown only when display is forced.
            If (Not boResult AndAlso Me.cSpicyGUI.ForceEventDisplay) Then
                BaseApp.Current.EventMan.Display()
            End If

            Return boResult
        End Function

#End Region

#Region " clNdujaGUI_CheckOnlineNdujaKeyStatusCompleted "

        ''' <summary>
        ''' Entry point of a check: the GUI raises this after its online key-status check, and the
        ''' status is stored before CheckUpdates because that method requires Valid.
        ''' </summary>
        Private Sub clNdujaGUI_CheckOnlineNdujaKeyStatusCompleted(ByVal sender As Object, ByVal e As EventArgs(Of enNdujaKeyStatus))
            Me.byNdujaKeyStatus = e.Value

            ' A False result covers an empty key, a non-Valid status or an exception, and the
            ' events queued by those cases are shown here when display is forced.
            Dim boFlagResult = Me.CheckUpdates(Me.cSpicyGUI.ForceEventDisplay)

            If (Not boFlagResult AndAlso Me.cSpicyGUI.ForceEventDisplay) Then
                BaseApp.Current.EventMan.Display()
            End If
        End Sub

#End Region

#Region " clAutoUpdaterWS Ended handler "

        Private Sub clAutoUpdaterWS_Ended(ByVal sender As Object, ByVal e As System.EventArgs)
            ' Only Ended events raised with a Downloader as sender are handled; any other sender
            ' leaves everything unchanged and the handlers attached.
            If (sender IsNot Nothing) AndAlso (TypeOf (sender) Is MyDownloader.Core.Downloader) Then

                RemoveHandler Me.Ended, AddressOf Me.clAutoUpdaterWS_Ended
                RemoveHandler Me.Paused, AddressOf Me.clAutoUpdaterWS_Paused

                Dim tgDownloader As MyDownloader.Core.Downloader = DirectCast(sender, MyDownloader.Core.Downloader)

                'Reset downloading variables
                Me.URL = String.Empty
                ' URL, wanted code and date are reset so the next StartDownload asks the server
                ' again instead of reusing this download.
                Me.sWantedProductCode = String.Empty
                Me.dtWantedProductCodeReleaseDate = DateTime.MinValue

                'Reset patch registry value
                Me.Settings.UpdateInstallState = "Ended"
                ' The patch file is cleared first and stays empty when the type is neither "EXE"
                ' nor "ZIP", or when the zip holds no patcher.
                Me.Settings.UpdatePatchFile = String.Empty

                'Valorizzazione file patch
                If (Me.Settings.UpdateType = "EXE") Then
                    ' For an installer download the downloaded file itself is the patch to run.
                    Me.Settings.UpdatePatchFile = tgDownloader.LocalFile

                ElseIf (Me.Settings.UpdateType = "ZIP") Then

                    Dim bm As New clBLOBMan
                    ' Example: UpdateProductCode "X" unzips into <temp>\X and looks for
                    ' <temp>\X\PATCHER.EXE.
                    Dim sTempFolder As String = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, _
                                                                Me.Settings.UpdateProductCode)
                    Dim sPatchFile = IO.Path.Combine(sTempFolder, "PATCHER.EXE")

                    Me.Log = BaseApp.GetStringFormat("Decompressione della patch scaricata in {0}...", sTempFolder)

                    Try
                        ' Any old folder is deleted first so files from an earlier extraction
                        ' cannot be mistaken for this one.
                        If (IO.Directory.Exists(sTempFolder)) Then
                            IO.Directory.Delete(sTempFolder, True)
                        End If
                        IO.Directory.CreateDirectory(sTempFolder)
                        ' Extraction errors are logged and not thrown, so the PATCHER.EXE check
                        ' below still runs and the settings are still saved.
                        bm.UnZipFile(tgDownloader.LocalFile, sTempFolder)
                    Catch ex As Exception
                        BaseApp.Current.GlobalLogger.Append(AREA, ex)
                    End Try

                    If (IO.File.Exists(sPatchFile)) Then
                        Me.Settings.UpdatePatchFile = sPatchFile
                        Me.Log = BaseApp.GetStringFormat("Trovato patcher in {0}...", sPatchFile)
                    Else
                        Me.Log = BaseApp.GetString("Patcher non trovato")
                    End If

                End If

                'Persist change in settings
                Me.Settings.SaveToRegistry()

                'Show patch messagebox
                Me.AskApplyPatch(Me.Settings.UpdatePatchFile)

            End If
        End Sub

#End Region

#Region " clAutoUpdaterWS Paused Handler "


        ''' <summary>
        ''' Removes both handlers when the download pauses; the next StartDownload on the resume
        ''' path attaches them again.
        ''' </summary>
        Private Sub clAutoUpdaterWS_Paused(ByVal sender As Object, ByVal e As System.EventArgs)
            If (sender IsNot Nothing) AndAlso (TypeOf (sender) Is MyDownloader.Core.Downloader) Then
                RemoveHandler Me.Paused, AddressOf Me.clAutoUpdaterWS_Paused
                RemoveHandler Me.Ended, AddressOf Me.clAutoUpdaterWS_Ended

            End If
        End Sub

#End Region

#Region " User message callback "

        ''' <summary>
        ''' Handle user response to error
        ''' </summary>
        ''' <param name="iIDRif">Identification of error</param>
        ''' <param name="iRisp">User messagebox dialog result</param>
        ''' <remarks></remarks>
        Private Sub User_MessageBox_Action(ByVal iIDRif As Integer, ByVal iRisp As enMsgBoxResult)

            ' The IDs are the message identifiers passed to the callback; each "Yes" case starts
            ' the matching step, and other IDs with "Yes" do nothing.
            If (iRisp = enMsgBoxResult.Yes) Then
                Select Case iIDRif
                    Case 300, 303

                        'Scarica l'aggiornamento
                        Me.UpdatesAvailable = True
                        ' StartDownload will first ask the server for a URL if none is stored yet.
                        Me.StartDownload()

                    Case 301, 321

                        'Applica la patch
                        If (Me.proLauncherLaunch) Then
                            ' When the launcher starts and the application must close, the patch
                            ' is applied on process exit through UpdatesAutostart; if the launcher
                            ' fails, the queued events are shown.
                            If BaseApp.Current.MustClose Then
                                'Se il client non è eccessivamente una chiusura forzata perchè
                                'non è permessa la rimozione del file patchload.exe
                                Me.UpdatesAutostart = True
                            End If
                        Else
                            BaseApp.Current.EventMan.Display()
                        End If

                    Case 302

                    Case 307, 327
                        ' A pause is asked for only while a download is working.
                        If Me.State = enDownloaderState.Working Then
                            Me.PauseDownload()
                        End If
                End Select

            Else
                Select Case iIDRif
                    Case 300, 303

                        ' A "No" answer to an update offer marks updates as not available; other
                        ' "No" answers do nothing.
                        Me.UpdatesAvailable = False

                    Case 321
                End Select
            End If

        End Sub

#End Region

#Region " CurrentDomain_ProcessExit, delegate "

        ''' <summary>
        ''' Runs only while UpdatesAutostart is True, being subscribed by that property's setter.
        ''' </summary>
        Private Sub CurrentDomain_ProcessExit(ByVal sender As Object, ByVal e As System.EventArgs)
            If (Me.UpdatesAutostart()) Then
                ' Cleared first, which also removes this handler, so the patch is applied at most
                ' once even if ProcessExit fires again.
                Me.UpdatesAutostart = False


                ' The patch is applied only when a file was recorded and the saved state is
                ' "Ended", so a download still in progress or a "Completed" update is never
                ' applied here.
                If Not String.IsNullOrEmpty(Me.Settings.UpdatePatchFile) AndAlso _
                    Me.Settings.UpdateInstallState = "Ended" Then
                    If Not Me.ApplyPatch(Me.Settings.UpdatePatchFile) Then
                        BaseApp.Current.EventMan.Display()
                    End If
                End If

            End If
        End Sub

#End Region

#End Region

#Region " Framework controls events "
#End Region

#Region " Class Delegates "
#End Region

#Region " Class Constructors "
        ''' <summary>
        ''' The subscription made here is what starts a check: nothing is sent until the GUI reports
        ''' the key status.
        ''' </summary>
        Public Sub New(ByVal cSpicyGUINew As clBaseNdujaGUI)
            Dim sOperationMode As String = String.Empty

            'Store spicy instanced associated
            Me.cSpicyGUI = cSpicyGUINew

            'Clear field and class instances
            Me.sWantedProductCode = String.Empty
            ' The release date starts at MinValue, which stays in place until a server reply sets
            ' it.
            Me.dtWantedProductCodeReleaseDate = DateTime.MinValue
            Me.boUpdatesAutostart = False
            Me.cSettings = Nothing


            AddHandler Me.cSpicyGUI.CheckOnlineNdujaKeyStatusCompleted, AddressOf Me.clNdujaGUI_CheckOnlineNdujaKeyStatusCompleted

            ' The "OperationMode" configuration value must exist, since it is trimmed at once.
            sOperationMode = Me.cSpicyGUI.Configuration("OperationMode").Trim


            ' The comparison is exact and case-sensitive after trimming, so any other value
            ' selects the 002 service calls.
            Me.boFlagUpdatesOnly = (sOperationMode = "UPDATE ONLY")

            ' Unknown until the key-status event arrives, so CheckUpdates makes no service call
            ' before that.
            Me.byNdujaKeyStatus = enNdujaKeyStatus.Unknown

            ' Routes user answers from messages shown with deleUserAction to
            ' User_MessageBox_Action.
            Me.deleUserAction = AddressOf Me.User_MessageBox_Action

        End Sub
#End Region

    End Class
End Namespace
