' Checks for, downloads and installs product updates through a remote web service reached via the
' parent GUI object, keeping progress in registry-backed settings across runs. The parent's online
' key-status event starts the flow: CheckUpdates sends an async update query, the completed
' handler takes the newest row of the returned list, and the user's answer to the displayed
' message comes back through User_MessageBox_Action. StartDownload runs twice. With no URL it asks
' the service for one, and the result handler sets URL and calls it again to resume or create a
' MyDownloader task. When the task ends, the downloaded file or the patcher extracted from it is
' recorded, the state becomes "Ended" and the user is asked to apply it, either at once or when
' the process exits. The "UPDATE ONLY" operation mode selects the 001 service calls; otherwise the
' 002 calls send a system-information JSON with the request.
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Reflection

Imports System.IO
Imports MyDownloader.Core

Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.AutoUpdater.Core.Enums
Imports Jallavik.Framework.Nduja.Legacy
Imports Jallavik.Framework.Nduja.Core.Enums

Namespace Jallavik.Framework.AutoUpdater.Legacy
''' <summary>
''' Auto updater con sorgente WebService
''' </summary>
''' <remarks></remarks>
Public Class clAutoUpdaterWS : Inherits absAutoUpdater
    'Dati aggiornamento
    Protected WithEvents cParent As clBaseNdujaGUI
    ''' <summary>
    ''' Set from the last row of the service's update list and cleared when a download ends. A
    ''' trailing "P" picks the Patch file name in DefaultLocalFile and, in StartDownload, makes the
    ''' request carry CRC data.
    ''' </summary>
    Private sWantedProductCode As String
    ''' <summary>
    ''' Ultima versione rilasciata
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable property WantedProductCode As String
        get
            Return sWantedProductCode
        End Get
        Protected Set(value As String)
            sWantedProductCode = value
        end Set
    End Property
    ''' <summary>
    ''' DateTime.MinValue at construction and after a download ends. It becomes 1970-01-01 UTC when
    ''' the service returns no rows, and it is compared with the stored release date in
    ''' priCheckUpdatesResult.
    ''' </summary>
    Private dtWantedProductCodeReleaseDate As Date
    ''' <summary>
    ''' Data di pubblicazione dell'ultima versione rilasciata
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Property WantedProductCodeReleaseDate As Date
        get
            Return dtWantedProductCodeReleaseDate
        End Get
        Protected Set (value As Date)
            dtWantedProductCodeReleaseDate = value
        end Set
    End Property
    ''' <summary>
    ''' Avvia automaticamente gli aggiornamenti prima della chiusura
    ''' </summary>
    ''' <remarks></remarks>
    Private boUpdatesAutostart As Boolean
    Public Property UpdatesAutostart As Boolean
        Get
            Return boUpdatesAutostart
        End Get
        Set(value As Boolean)
            ' Acts only on a real change. The RemoveHandler before AddHandler keeps at most one
            ' ProcessExit subscription, and removing a delegate that is not subscribed does
            ' nothing.
            If value <> boUpdatesAutostart Then
                RemoveHandler AppDomain.CurrentDomain.ProcessExit, AddressOf CurrentDomain_ProcessExit
                If value Then
                    AddHandler AppDomain.CurrentDomain.ProcessExit, AddressOf CurrentDomain_ProcessExit
                    boUpdatesAutostart = True
                Else
                    boUpdatesAutostart = False
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Impostazioni relative al processo di aggiornamento
    ''' </summary>
    ''' <remarks></remarks>
    Private cSettings As clAutoUpdaterSettings
    Public ReadOnly Property Settings As clAutoUpdaterSettings
        Get
            ' Created on first access, keyed by AutoUpdaterVersion. The constructor sets the field
            ' to Nothing, so the first use always builds it.
            If cSettings Is Nothing Then cSettings = new clAutoUpdaterSettings(AutoUpdaterVersion)
            Return cSettings
        End Get
    End Property
    Public Overrides ReadOnly Property AutoUpdaterVersion As String
        Get
            ' This fixed name is passed to the settings, prefixes each download TaskDescription
            ' (e.g. "clAutoUpdaterWS-<code>"), which is how StartDownload finds a task to resume,
            ' and is the prefix of the exception key in the system information.
            Return "clAutoUpdaterWS"
        End Get
    End Property
    Public Overrides ReadOnly Property LocalFile As String
        Get
            ' Empty while no downloader is attached, for example between PauseDownload clearing
            ' UPDDownloader and the Paused state arriving.
            If UPDDownloader IsNot Nothing Then
                Return UPDDownloader.LocalFile
            Else
                Return String.Empty
            End If
        End Get
    End Property
    Public Overrides ReadOnly Property DefaultLocalFile As String
        Get
            Dim sNameToSet As String
            ' Example: WantedProductCode "5.1P" gives
            ' DefaultLocalFolder\Patch-<ProductInternalCode>.<patcher type in lower case>; "5.1"
            ' or an empty code gives the Update- name with the updater type. StartDownload later
            ' derives Settings.UpdateType from this extension.
            If Not String.IsNullOrEmpty(WantedProductCode) AndAlso WantedProductCode.EndsWith("P") Then
                sNameToSet = Path.Combine(DefaultLocalFolder, String.Format("Patch-{0}.{1}", BaseApp.Current.ProductInternalCode, UPDATE_TYPE_PATCHER.ToLowerInvariant))
            Else
                sNameToSet = Path.Combine(DefaultLocalFolder, String.Format("Update-{0}.{1}", BaseApp.Current.ProductInternalCode, UPDATE_TYPE_UPDATER.ToLowerInvariant))
            End If
            Return sNameToSet
        End Get
    End Property
    ''' <summary>
    ''' Flag indicante se aggiornare solo la patch
    ''' </summary>
    ''' <remarks></remarks>
    Private boFlagUpdatesOnly As Boolean
    ''' <summary>
    ''' Fixed in the constructor from the OperationMode configuration value. It selects the 001 or
    ''' 002 service calls in both CheckUpdates and StartDownload.
    ''' </summary>
    Public ReadOnly Property FlagUpdatesOnly As Boolean
        Get
            Return boFlagUpdatesOnly
        End Get
    End Property
    ''' <summary>
    ''' Byte di stato licenza Nduja
    ''' </summary>
    ''' <remarks></remarks>
    Private byNdujaKeyStatus As enNdujaKeyStatus
    Public ReadOnly Property NdujaKeyStatus As enNdujaKeyStatus
        Get
            Return byNdujaKeyStatus
        End Get
    End Property
    ''' <summary>
    ''' The last JSON built by SystemInformationCache; an empty value forces a rebuild.
    ''' </summary>
    Private sSystemInformationCache As String
    ''' <summary>
    ''' Records whether the cached JSON includes the CRC section, so a request with the other flag
    ''' rebuilds the cache instead of returning the wrong variant.
    ''' </summary>
    Private boSystemInformationCacheCRC As Boolean
    Protected Overridable ReadOnly Property Parent As clBaseNdujaGUI
        Get
            Return cParent
        End Get
    End Property
    Protected Overridable ReadOnly Property SystemInformationCache(ByVal boFlagCRC As Boolean) As String
        Get
            ' Rebuilt when empty or built with the other flag. Calls that alternate True and False
            ' therefore rebuild every time.
            If String.IsNullOrEmpty(sSystemInformationCache) OrElse boSystemInformationCacheCRC <> boFlagCRC Then
                Dim dicInformations As Dictionary(Of String, Object) = Nothing
                Try
                    Using cEventDumper As New EventDumper.clEventDumper
                        dicInformations = cEventDumper.GetSystemInformation
                    End Using
                Catch ex As Exception
                    ' If GetSystemInformation threw, the dictionary is still Nothing and a new one
                    ' is made; the exception text is stored under "clAutoUpdaterWS.Exception" so
                    ' it still reaches the service.
                    If dicInformations Is Nothing Then dicInformations = New Dictionary(Of String, Object)
                    dicInformations.Add(String.Concat(AutoUpdaterVersion, ".Exception"), ex.ToString)
                End Try

                ' The CRC section adds Platform, Files.Count and, when any were found, the CRC32
                ' map of files under the application directory.
                If boFlagCRC Then
                    Dim dicFilesToCheck As Dictionary(Of String, String) = Nothing
                    ' Guards the case where GetSystemInformation returned Nothing without
                    ' throwing.
                    If dicInformations Is Nothing Then dicInformations = New Dictionary(Of String, Object)(2)
                    Try
                        Dim cCRC32 As New clCRC32
                        dicFilesToCheck = cCRC32.GetCRC32FromPath(My.Application.Info.DirectoryPath, True)
                    Catch ex As Exception
                        BaseApp.Current.GlobalLogger.Append(AREA, ex)
                    Finally
                        ' In Finally so the Platform and Count keys are written even when the CRC
                        ' scan throws; in that case Count is 0 and no CRC map is sent.
                        dicInformations.Add("CurrentVersion.Platform", "x86")
                        If dicFilesToCheck IsNot Nothing AndAlso dicFilesToCheck.Count > 0 Then
                            dicInformations.Add("CurrentVersion.Files.Count", dicFilesToCheck.Count)
                            dicInformations.Add("CurrentVersion.Files.CRC32", dicFilesToCheck)
                        Else
                            dicInformations.Add("CurrentVersion.Files.Count", 0)
                        End If
                    End Try
                End If
                Try
                    Dim jp As Data.JSON.JSONParameters = New Data.JSON.JSONParameters()
                    ' Key escaping is turned on only for the CRC variant, whose dictionary holds
                    ' the extra CRC entries.
                    jp.UseEscapeCharacterInKeyStrings = boFlagCRC
                    sSystemInformationCache = Data.JSON.JSON.Instance.ToJSON(dicInformations, jp)
                Catch ex As Exception
                    ' A serialization failure leaves the cache empty, so the next access tries
                    ' again.
                    sSystemInformationCache = String.Empty
                End Try
                boSystemInformationCacheCRC = boFlagCRC
            End If
            Return sSystemInformationCache
        End Get
    End Property
    ''' <summary>
    ''' The default variant, without the CRC section.
    ''' </summary>
    Protected Overridable ReadOnly Property SystemInformationCache As String
        Get
            Return SystemInformationCache(False)
        End Get
    End Property
    ''' <summary>
    ''' Effettua il controllo degli aggiornamenti in locale e/o remoto
    ''' </summary>
    ''' <param name="boForceEventDisplay"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function CheckUpdates(ByVal boForceEventDisplay As Boolean) As Boolean
        ' True only means an async query was sent. It stays False when the activation code is
        ' empty or the key status is anything but Valid, because the Case Else branch leaves it
        ' unchanged. The real result arrives in the Completed handlers.
        Dim boSuccess As Boolean = False

        ' The Completed handlers compare DisplaySeverity with Critical to decide whether to show
        ' queued events, so this choice decides whether errors from this check are shown.
        Parent.DisplaySeverity = If(boForceEventDisplay, enGlobalLoggerSeverity.None, enGlobalLoggerSeverity.DBGDebug)
        Try
            Dim sLicenseNumber As String = Parent.GetLicenseValue(Of String)(enNdujaValueType.ProductActivationCode, String.Empty)
            If Not String.IsNullOrEmpty(sLicenseNumber) Then
                Select Case NdujaKeyStatus
                    Case enNdujaKeyStatus.Valid
                        ' Always the CRC variant here; it is cached for later calls.
                        Dim sSystemInformation As String = SystemInformationCache(True)
                        Dim sProductCode As String = Parent.GetLicenseValue(Of String)(enNdujaValueType.ProductCode, String.Empty)

                        boSuccess = True
                        'Gestione fine aggiornamento sulla medesima macchina da cui è partito l'aggiornamento
                        Try
                            ' Finishes an install on the machine that started it: a stored state
                            ' of "Ended" with a recorded code equal to the license's current
                            ' product code moves to "Completed", the kept file is deleted and the
                            ' settings are saved. Failures here are ignored so the check still
                            ' runs.
                            If Settings.UpdateInstallState = "Ended" And Settings.UpdateProductCode = sProductCode Then
                                'Porto lo stato completed
                                Settings.UpdateInstallState = "Completed"
                                'Elimino la copia del file di patch
                                If IO.File.Exists(Settings.UpdatePatchFile) Then IO.File.Delete(Settings.UpdatePatchFile)
                                'Salvo
                                Settings.SaveToRegistry()
                            End If
                        Catch ex As Exception
                        End Try

                        ' Each handler is attached before its async call so the completion cannot
                        ' be missed, and it detaches itself when it runs.
                        If FlagUpdatesOnly Then
                            AddHandler Parent.Service.CHECK_UPDATES_001Completed, AddressOf cService_CHECK_UPDATES_001_Completed
                            Parent.Service.CHECK_UPDATES_001Async(Parent.AuthenticationCode, sLicenseNumber, sProductCode, sSystemInformation)
                        Else
                            AddHandler Parent.Service.CHECK_UPDATES_002Completed, AddressOf cService_CHECK_UPDATES_002_Completed
                            Parent.Service.CHECK_UPDATES_002Async(Parent.AuthenticationCode, sLicenseNumber, sProductCode, sSystemInformation)
                        End If
                    Case Else
                        'NOP
                End Select
            Else
                ' With no activation code no query is sent and False is returned.
                BaseApp.Current.EventMan.Generate(88116, BaseApp.GetString("Non è stato possibile caricare le informazioni di licenza."))
            End If
        Catch ex As Exception
            boSuccess = False
            BaseApp.Current.GlobalLogger.Append(AREA, ex)
        End Try
        Return boSuccess
    End Function
    ''' <summary>
    ''' With an empty URL this only asks the service for the download location; priGetUpdateResult
    ''' sets URL and calls back here, and that second call takes the download branch.
    ''' </summary>
    Public Overrides Function StartDownload() As Boolean
        Dim boFunctionReturn As Boolean = False

        Try
            Dim sLicenseNumber As String = Parent.GetLicenseValue(Of String)(enNdujaValueType.ProductActivationCode, String.Empty)
            If String.IsNullOrEmpty(URL) Then
                If FlagUpdatesOnly Then
                    AddHandler Parent.Service.GET_UPDATE_001Completed, AddressOf cService_GET_UPDATE_001_Completed
                    Parent.Service.GET_UPDATE_001Async(Parent.AuthenticationCode, sLicenseNumber, WantedProductCode)
                Else
                    ' Patch codes (ending in "P") send the CRC variant of the system information.
                    Dim sSystemInformation As String = SystemInformationCache(WantedProductCode.EndsWith("P"))

                    AddHandler Parent.Service.GET_UPDATE_002Completed, AddressOf cService_GET_UPDATE_002_Completed
                    Parent.Service.GET_UPDATE_002Async(Parent.AuthenticationCode, sLicenseNumber, WantedProductCode, sSystemInformation)
                End If
                boFunctionReturn = True
            Else
                'Ricerca se c'è già il download in corso
                Dim iLastDevelopIndex As Integer = DownloadManager.Instance.Downloads.Count - 1
                ' Set when an existing task for the same version is resumed, so no new task is
                ' added.
                Dim boExistingDownloadetected As Boolean = False

                ' Attached on every download start; whichever of Ended or Paused fires first
                ' removes both.
                AddHandler Ended, AddressOf clAutoUpdaterWS_Ended
                AddHandler Paused, AddressOf clAutoUpdaterWS_Paused
                'Abilito i salvataggi
                Persister.PauseSaving = False

                ' Scans from the newest task back and stops at the first whose TaskDescription is
                ' "clAutoUpdaterWS-<WantedProductCode>", so a partial download from an earlier run
                ' is resumed instead of restarted.
                For iIndex As Integer = iLastDevelopIndex To 0 Step -1
                    Dim downloaderTemp As Downloader = DownloadManager.Instance.Downloads.Item(iIndex)
                    If downloaderTemp.TaskDescription = String.Concat(Me.AutoUpdaterVersion, "-", WantedProductCode) Then
                        UPDDownloader = downloaderTemp
                        'Se l'url è diverso lo risetto sul downloader in quanto il CheckUpdate ha verificato che può essere scaricato
                        If UPDDownloader.ResourceLocation.URL <> URL Then
                            With UPDDownloader.ResourceLocation
                                .Authenticate = False
                                .Login = sLicenseNumber
                                .Password = String.Empty
                                .URL = URL
                                .ProtocolProviderType = GetType(HttpProtocolProviderWithBasicAuthorization).AssemblyQualifiedName
                            End With
                        End If
                        UPDDownloader.Start()

                        BaseApp.Current.GlobalLogger.AppendFormatLine(AREA, enGlobalLoggerSeverity.Info, BaseApp.GetString("Ripreso il download iniziato in data {0}"), UPDDownloader.CreatedDateTime)

                        ' The timestamps restart on resume as well, and EndedDateTime is MinValue
                        ' while the download is running.
                        StartedDateTime = Now
                        EndedDateTime = DateTime.MinValue
                        boExistingDownloadetected = True
                        Exit For
                    End If
                Next
                'Non c'è in lista, lo aggiungo facendo partire un nuovo download
                If Not boExistingDownloadetected Then
                    'Aggiungo un nuovo download
                    Dim CurrentUSR As New ResourceLocation
                    With CurrentUSR
                        .Authenticate = False
                        .Login = sLicenseNumber
                        .Password = String.Empty
                        .URL = URL
                        .ProtocolProviderType = GetType(HttpProtocolProviderWithBasicAuthorization).AssemblyQualifiedName
                    End With
                    ' The new task targets DefaultLocalFile. The TaskDescription set right after
                    ' is what lets the loop above find it in a later session.
                    UPDDownloader = DownloadManager.Instance.Add(CurrentUSR, Nothing, DefaultLocalFile, 4, True)
                    UPDDownloader.TaskDescription = String.Concat(Me.AutoUpdaterVersion, "-", WantedProductCode)

                    BaseApp.Current.GlobalLogger.AppendFormatLine(AREA, enGlobalLoggerSeverity.Info, BaseApp.GetString("Inizio download aggiornamenti da {0}"), CurrentUSR.URL.ToString)

                    StartedDateTime = Now
                    EndedDateTime = DateTime.MinValue
                End If
                ' The patch path is cleared until the Ended handler fills it. "Downloading" and
                ' the version data are saved now so a restart sees a download in progress.
                Settings.UpdatePatchFile = String.Empty
                Settings.UpdateInstallState = "Downloading"
                Settings.UpdateProductCode = WantedProductCode
                Settings.UpdateProductCodeReleaseDate = WantedProductCodeReleaseDate
                ' The type follows the file extension chosen by DefaultLocalFile, and
                ' clAutoUpdaterWS_Ended decides between using the file directly and unzipping it
                ' from this value.
                Settings.UpdateType = If(DefaultLocalFile.ToUpperInvariant.EndsWith(String.Concat(".", UPDATE_TYPE_PATCHER)), UPDATE_TYPE_PATCHER, UPDATE_TYPE_UPDATER)
                Settings.SaveToRegistry()

                boFunctionReturn = True
            End If
        Catch ex As Exception
            boFunctionReturn = False
            BaseApp.Current.GlobalLogger.Append(AREA, ex)
        End Try

        Return boFunctionReturn
    End Function
    Public Overrides Function StartUpdate() As Boolean
        ' When the launch succeeds and the application must close, autostart is armed so
        ' CurrentDomain_ProcessExit applies the patch at exit. The returned value is the autostart
        ' flag, not the launch result.
        If proLauncherLaunch() Then
            If BaseApp.Current.MustClose Then
                'Lo imposto nella variabile di autoavvio download in modo che il programma possa fare la gestione di eventuali prodotti realmente aperti
                UpdatesAutostart = True
            End If
        Else
            BaseApp.Current.EventMan.Display()
        End If
        Return UpdatesAutostart
    End Function

    Public Overrides Sub PauseDownload()
        Try
            ' Kept in a local because UPDDownloader is cleared below; the lambda needs it to
            ' compare the sender and to reattach it.
            Dim cDownloadToPause As Downloader = UPDDownloader
            ' Runs on every state change but acts only when this downloader reports Paused. It
            ' then detaches itself, reattaches the downloader, copies its state and raises
            ' OnPaused.
            Dim cHandler As EventHandler = Sub(oSender As Object, e As EventArgs)
                                               If oSender IsNot Nothing AndAlso oSender Is cDownloadToPause AndAlso cDownloadToPause.State = DownloaderState.Paused Then
                                                   RemoveHandler cDownloadToPause.StateChanged, cHandler
                                                   UPDDownloader = cDownloadToPause
                                                   State = cDownloadToPause.State
                                                   OnPaused()
                                               End If
                                           End Sub
            ' Saving is re-enabled before pausing, as in StartDownload.
            Persister.PauseSaving = False
            ' While the pause is pending no downloader is attached, so LocalFile returns an empty
            ' string.
            UPDDownloader = Nothing

            AddHandler cDownloadToPause.StateChanged, cHandler
            cDownloadToPause.Pause()
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(AREA, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Both extra parameters are ignored, and so are those of the next overload.
    ''' </summary>
    Public Overrides Sub PauseDownload(boNonInsistere As Boolean)
        PauseDownload()
    End Sub

    Public Overrides Sub PauseDownload(boNonInsistere As Boolean, frm As System.Windows.Forms.Form)
        PauseDownload()
    End Sub

    Public Overrides Function ApplyPatch(ByVal sFileName As String) As Boolean
        'Lancio la patch
        Dim boOK As Boolean = False

        Try
            ' Launches only when the launcher is running. Otherwise, or on an exception (event 312
            ' with the file name), the download folder is opened.
            If Me.Launcher.IsLaunched Then
                boOK = Me.Launcher.LaunchFile(sFileName)
            End If
        Catch ex As Exception
            boOK = False
            BaseApp.Current.EventMan.Generate(312, ex, sFileName)
        Finally
            If Not boOK Then
                BaseApp.OpenURL(DefaultLocalFolder)
            End If
        End Try

        Return boOK
    End Function
    Public Overrides Function DeletePatch() As enMsgBoxResult
        Dim res As enMsgBoxResult = MyBase.DeletePatch()
        ' Yes, Ok or None from the base deletion clears URL and resets and saves the settings, so
        ' the next check starts with no stored download.
        If res = enMsgBoxResult.Yes Or _
                res = enMsgBoxResult.Ok Or _
                res = enMsgBoxResult.None Then
            'Se risponde Si o per lo meno si arriva lì.
            'Devo cancellare la patch... Non so se esiste o meno, ma non rompo le egg in quanto mi hanno già confermato che va tutto cancellato
            URL = String.Empty
            Settings.SetDefaultValues()
            'Salvo
            Settings.SaveToRegistry()
        End If
        Return res
    End Function
    <Obsolete("Preferire il metodo asincrono AskApplyPatchAsync")>
    Public Overrides Function AskApplyPatch() As Boolean
        ' Both the synchronous and the async form use the patch path saved in the settings.
        Return AskApplyPatch(Settings.UpdatePatchFile)
    End Function
    Public Overrides Function AskApplyPatchAsync() As Task(Of enMsgBoxResult)
        Return AskApplyPatchAsync(Settings.UpdatePatchFile)
    End Function
#Region "Eventi ASINC di cService"
    ''' <summary>
    ''' This and the three other Completed handlers detach themselves through the sender before
    ''' anything else. A service error becomes event 322 and is shown only when DisplaySeverity is
    ''' at least Critical.
    ''' </summary>
    Private Sub cService_CHECK_UPDATES_002_Completed(sender As Object, e As Nduja.Service.CHECK_UPDATES_002CompletedEventArgs)
        Dim PortService As Nduja.Service.jallavikwsdlPortTypeClient = TryCast(sender, Nduja.Service.jallavikwsdlPortTypeClient)
        If PortService IsNot Nothing Then RemoveHandler PortService.CHECK_UPDATES_002Completed, AddressOf cService_CHECK_UPDATES_002_Completed

        If e.Error Is Nothing Then
            priCheckUpdatesResult(e.Result)
        Else
            BaseApp.Current.EventMan.Generate(322, e.Error)
            If Parent.DisplaySeverity >= enGlobalLoggerSeverity.Critical Then BaseApp.Current.EventMan.Display()
        End If
    End Sub

    ''' <summary>
    ''' Same as the 002 handler; both call forms share the result parsing.
    ''' </summary>
    Private Sub cService_CHECK_UPDATES_001_Completed(sender As Object, e As Nduja.Service.CHECK_UPDATES_001CompletedEventArgs)
        Dim PortService As Nduja.Service.jallavikwsdlPortTypeClient = TryCast(sender, Nduja.Service.jallavikwsdlPortTypeClient)
        If PortService IsNot Nothing Then RemoveHandler PortService.CHECK_UPDATES_001Completed, AddressOf cService_CHECK_UPDATES_001_Completed

        If e.Error Is Nothing Then
            priCheckUpdatesResult(e.Result)
        Else
            BaseApp.Current.EventMan.Generate(322, e.Error)
            If Parent.DisplaySeverity >= enGlobalLoggerSeverity.Critical Then BaseApp.Current.EventMan.Display()
        End If
    End Sub

    Private Sub priCheckUpdatesResult(ByVal sReturnString As String)
        ' Any error in the service reply is generated as events by GenerateWebServiceError, and
        ' the else branch only shows them.
        If Parent.Nduja.GenerateWebServiceError(sReturnString) = enNdujaGenerateWebServiceErrorResult.NoErrors Then
            Dim dsUpdateList As DataSet = Parent.Nduja.ParseUpdateList(sReturnString)
            If dsUpdateList IsNot Nothing AndAlso dsUpdateList.Tables.Contains("UpdateList") AndAlso dsUpdateList.Tables("UpdateList").Rows.Count > 0 Then
                ' The last row is the wanted version: rows "4.0", "4.1" give WantedProductCode
                ' "4.1" with its DATA_RILASCIO.
                Dim iLastIndex As Integer = dsUpdateList.Tables("UpdateList").Rows.Count - 1
                Dim drLast As DataRow = dsUpdateList.Tables("UpdateList").Rows(iLastIndex)
                WantedProductCode = drLast("VERSIONE").ToString
                WantedProductCodeReleaseDate = CDate(drLast("DATA_RILASCIO"))
            Else
                WantedProductCode = String.Empty
                ' With no rows the code is empty and the date is the Unix epoch, so any stored
                ' release date passes the >= test below.
                WantedProductCodeReleaseDate = New DateTime(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)
            End If

            ' In the test below the four And operands are all evaluated, and File.Exists runs only
            ' when they are all true. A finished download of another product code, no older than
            ' the newest release and still on disk, is offered for installation and the method
            ' returns without offering a new download.
            Dim sProductCode As String = Parent.GetLicenseValue(Of String)(enNdujaValueType.ProductCode, String.Empty)
            '1. Se ho scaricato l'update, ma non l'ho ancora installato
            '2. Se è un programma diverso da quello rilasciato 
            '3. Se l'update è più recente o uguale di quello disponibile
            'Procedo con la cancellazione del file AKA lo installo.
            If Settings.UpdateInstallState = "Ended" _
        And Not String.IsNullOrEmpty(Settings.UpdatePatchFile) _
        And Settings.UpdateProductCode <> sProductCode _
        And Settings.UpdateProductCodeReleaseDate >= WantedProductCodeReleaseDate _
        AndAlso IO.File.Exists(Settings.UpdatePatchFile) Then
                AskApplyPatch(Settings.UpdatePatchFile)
                Return
            End If


            ' Only when InfoUpdateList returns True are the last-row values read again and the
            ' events shown with deleUserAction, so the user's answer reaches
            ' User_MessageBox_Action.
            If Parent.Nduja.InfoUpdateList(dsUpdateList) Then
                'Il file potrebbe non essere quello più recente 
                Dim iLastIndex As Integer = dsUpdateList.Tables("UpdateList").Rows.Count - 1
                Dim drLast As DataRow = dsUpdateList.Tables("UpdateList").Rows(iLastIndex)
                WantedProductCode = drLast("VERSIONE").ToString
                WantedProductCodeReleaseDate = CDate(drLast("DATA_RILASCIO"))

                BaseApp.Current.EventMan.Display(deleUserAction)
            End If
        Else
            If Parent.DisplaySeverity >= enGlobalLoggerSeverity.Critical Then BaseApp.Current.EventMan.Display()
            Return
        End If
    End Sub

    Private Sub cService_GET_UPDATE_002_Completed(sender As Object, e As Nduja.Service.GET_UPDATE_002CompletedEventArgs)
        Dim PortService As Nduja.Service.jallavikwsdlPortTypeClient = TryCast(sender, Nduja.Service.jallavikwsdlPortTypeClient)
        If PortService IsNot Nothing Then RemoveHandler PortService.GET_UPDATE_002Completed, AddressOf cService_GET_UPDATE_002_Completed

        If e.Error Is Nothing Then
            priGetUpdateResult(e.Result)
        Else
            BaseApp.Current.EventMan.Generate(322, e.Error)
            If Parent.DisplaySeverity >= enGlobalLoggerSeverity.Critical Then BaseApp.Current.EventMan.Display()
        End If
    End Sub

    Private Sub cService_GET_UPDATE_001_Completed(sender As Object, e As Nduja.Service.GET_UPDATE_001CompletedEventArgs)
        Dim PortService As Nduja.Service.jallavikwsdlPortTypeClient = TryCast(sender, Nduja.Service.jallavikwsdlPortTypeClient)
        If PortService IsNot Nothing Then RemoveHandler PortService.GET_UPDATE_001Completed, AddressOf cService_GET_UPDATE_001_Completed

        If e.Error Is Nothing Then
            priGetUpdateResult(e.Result)
        Else
            BaseApp.Current.EventMan.Generate(322, e.Error)
            If Parent.DisplaySeverity >= enGlobalLoggerSeverity.Critical Then BaseApp.Current.EventMan.Display()
        End If
    End Sub

    ''' <summary>
    ''' True only when the reply is error-free, parses to a JSON string and the following
    ''' StartDownload succeeds. Any other JSON shape is ignored.
    ''' </summary>
    Private Function priGetUpdateResult(ByVal sReturnString As String) As Boolean
        Dim boSuccess As Boolean = False
        If Parent.Nduja.GenerateWebServiceError(sReturnString) = enNdujaGenerateWebServiceErrorResult.NoErrors Then
            Dim objParseResult As Object = Data.JSON.JSON.Instance.Parse(sReturnString)
            If TypeOf (objParseResult) Is String Then
                URL = objParseResult.ToString
                If Not URL.StartsWith("ftp://") Then
                    If Not URL.StartsWith("https://") AndAlso Not URL.StartsWith("http://") Then
                        URL = String.Concat("http://", URL)
                    End If
                End If
                'Lancio il download
                boSuccess = StartDownload()
            End If
        End If


        ' On any failure the queued events are shown only when DisplaySeverity is at least
        ' Critical.
        If Not boSuccess AndAlso Parent.DisplaySeverity >= enGlobalLoggerSeverity.Critical Then BaseApp.Current.EventMan.Display()
        Return boSuccess
    End Function
#End Region

#Region "Eventi del padre"
    Private Sub Parent_CheckOnlineNdujaKeyStatusCompleted(sender As Object, e As EventArgs(Of enNdujaKeyStatus))
        ' The stored status gates CheckUpdates, which sends a query only for Valid. Display is
        ' forced when the parent's severity is already Critical or higher.
        byNdujaKeyStatus = e.Value

        If Not CheckUpdates(Parent.DisplaySeverity >= enGlobalLoggerSeverity.Critical) Then
            If Parent.DisplaySeverity >= enGlobalLoggerSeverity.Critical Then BaseApp.Current.EventMan.Display()
        End If
    End Sub
#End Region

#Region "Eventi dell'Helper MyDownloader"
    Private Sub clAutoUpdaterWS_Ended(ByVal sender As Object, ByVal e As EventArgs)
        ' Only a Downloader sender counts. Both handlers are detached and URL and the wanted
        ' version are cleared, so the next StartDownload asks the service again.
        If sender IsNot Nothing AndAlso TypeOf (sender) Is Downloader Then
            RemoveHandler Ended, AddressOf clAutoUpdaterWS_Ended
            RemoveHandler Paused, AddressOf clAutoUpdaterWS_Paused

            Dim OldDownloader As Downloader = DirectCast(sender, Downloader)

            URL = String.Empty
            WantedProductCode = String.Empty
            WantedProductCodeReleaseDate = DateTime.MinValue

            Settings.UpdateInstallState = "Ended"
            Settings.UpdatePatchFile = String.Empty
            ' An updater download is itself the file to run. A patcher download is unzipped into
            ' Temp\<UpdateProductCode> and must contain PATCHER.<updater type>; if it does not,
            ' the patch path stays empty and a critical line is logged.
            If Settings.UpdateType = UPDATE_TYPE_UPDATER Then
                Settings.UpdatePatchFile = OldDownloader.LocalFile
            ElseIf Settings.UpdateType = UPDATE_TYPE_PATCHER Then
                Dim cBlobMan As New clBLOBMan
                Dim PatchBaseDirectory As String = Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, Settings.UpdateProductCode)
                Dim PatcherFileName As String = Path.Combine(PatchBaseDirectory, String.Concat("PATCHER.", UPDATE_TYPE_UPDATER))
                BaseApp.Current.GlobalLogger.AppendFormatLine(Me.AREA, enGlobalLoggerSeverity.Info, BaseApp.GetString("Decompressione della patch scaricata in {0}..."), PatchBaseDirectory)
                Try
                    ' The folder is deleted and recreated so files from an earlier extraction
                    ' cannot be picked up as the patcher. Extraction errors are logged and fall
                    ' through to the existence check.
                    If IO.Directory.Exists(PatchBaseDirectory) Then IO.Directory.Delete(PatchBaseDirectory, True)
                    IO.Directory.CreateDirectory(PatchBaseDirectory)

                    cBlobMan.UnZipFile(OldDownloader.LocalFile, PatchBaseDirectory)
                Catch ex As Exception
                    BaseApp.Current.GlobalLogger.Append(Me.AREA, ex)
                End Try
                If IO.File.Exists(PatcherFileName) Then
                    Settings.UpdatePatchFile = PatcherFileName
                    BaseApp.Current.GlobalLogger.AppendFormatLine(Me.AREA, enGlobalLoggerSeverity.Info, BaseApp.GetString("Trovato patcher in {0}..."), PatcherFileName)
                Else
                    BaseApp.Current.GlobalLogger.AppendFormatLine(Me.AREA, enGlobalLoggerSeverity.Critical, BaseApp.GetString("Patcher non trovato"))
                End If
            End If

            ' Saved before asking, so the "Ended" state and the path survive if the user declines;
            ' CheckUpdates and the exit handler act on them later.
            Settings.SaveToRegistry()

            AskApplyPatch(Settings.UpdatePatchFile)
        End If
    End Sub

    Private Sub clAutoUpdaterWS_Paused(ByVal sender As Object, ByVal e As EventArgs)
        ' A pause only detaches the handlers; StartDownload attaches them again when the task is
        ' resumed.
        If sender IsNot Nothing AndAlso TypeOf (sender) Is Downloader Then
            RemoveHandler Paused, AddressOf clAutoUpdaterWS_Paused
            RemoveHandler Ended, AddressOf clAutoUpdaterWS_Ended
        End If
    End Sub
#End Region


    'Delegato di gestione file messaggi utente
    Private Sub User_MessageBox_Action(ByVal iIDRif As Integer, ByVal iRisp As enMsgBoxResult)
        ' Receives the user's answer through deleUserAction. On Yes, 300 or 303 mark updates as
        ' available and start the download, 301 or 321 start the update, and 307 or 327 pause a
        ' working download. On any other answer, 300 or 303 clear UpdatesAvailable so a later
        ' check can offer again.
        If iRisp = enMsgBoxResult.Yes Then
            Select Case iIDRif
                Case 300, 303
                    UpdatesAvailable = True
                    StartDownload()
                Case 301, 321
                    StartUpdate()
                Case 302
                    'Quesito a cui non devo rispondere, perchè per l'utente va tutto bene e risponde automaticamente di Si, quindi niente flags da modificare
                Case 307, 327
                    If State = enDownloaderState.Working Then PauseDownload()
            End Select
        Else
            Select Case iIDRif
                Case 300, 303
                    'MessageBox risposto NO, metto a false il flag di download disponibile, così posso ritentare successivamente.
                    UpdatesAvailable = False
                Case 321
                    'La non sopporta la concorrenza, lo tratto come gli altri quesiti        
                Case Else
                    'NOP
            End Select
        End If

    End Sub

#Region "Aggiornamento automatico prima della chiusura"
    Private Sub CurrentDomain_ProcessExit(ByVal sender As Object, ByVal e As EventArgs)
        ' The flag is cleared first, which also removes this handler, so the patch is applied at
        ' most once. It runs only when a patch path is stored and the state is "Ended".
        If UpdatesAutostart Then
            UpdatesAutostart = False
            'Lancio la patch
            'Il lancio della patch avviene nelle applicazioni in sede di chiusura, in quanto qua lato dove il processo viene instradato, se non 
            'vado in mail o qualcosa di simile non permette di forzare il muto. Rischia di essere un po' pericoloso, però visto che chiudiamo in sicurezza e mi 
            'premunisco se c'è da fare porterà un errore o si aspetterà altro serve a far aggiornare l'applicativo di default, quindi non disprezzabile
            If Not String.IsNullOrEmpty(Settings.UpdatePatchFile) AndAlso Settings.UpdateInstallState = "Ended" Then
                If Not ApplyPatch(Settings.UpdatePatchFile) Then
                    'Se è andata male mostro l'errore
                    BaseApp.Current.EventMan.Display()
                End If
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' The key status stays Unknown until the parent's event arrives, so CheckUpdates sends nothing
    ''' before then.
    ''' </summary>
    Public Sub New(ByVal cParentNEW As clBaseNdujaGUI)
        Dim sOperationMode As String = String.Empty

        cParent = cParentNEW
        sWantedProductCode = String.Empty
        dtWantedProductCodeReleaseDate = DateTime.MinValue
        boUpdatesAutostart = False
        cSettings = Nothing

        AddHandler Parent.CheckOnlineNdujaKeyStatusCompleted, AddressOf Parent_CheckOnlineNdujaKeyStatusCompleted

        sOperationMode = cParent.Configuration("OperationMode").Trim
        ' The configured value is trimmed and then compared with "UPDATE ONLY"; the result is
        ' fixed for the life of the object.
        boFlagUpdatesOnly = sOperationMode = "UPDATE ONLY"
        byNdujaKeyStatus = enNdujaKeyStatus.Unknown
        ' Binds the message callback that priCheckUpdatesResult passes to EventMan.Display.
        deleUserAction = New deleEventDisplayAsyncronous(AddressOf User_MessageBox_Action)
        sSystemInformationCache = String.Empty
    End Sub
End Class
End Namespace
