' Drives one update cycle through the shared DownloadManager: download the package, find the
' executable to run, and launch it, possibly at process exit. Progress is kept in
' clAutoUpdaterSettings and saved to the registry, so it survives restarts. The state moves from
' "Downloading" (set by StartDownload), to "Ended" (set by the Ended handler), to "Completed" (set
' by CheckUpdates once the licensed version matches the downloaded one). StartDownload attaches
' the Ended and Paused handlers. Ended then asks the user and calls StartUpdate, which may arm
' UpdatesAutostart so ApplyPatch runs from the ProcessExit handler.
#Region " Imports "
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.AutoUpdater.Core.Enums
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Nduja.Core
Imports Jallavik.Framework.Nduja.Core.Enums
Imports Jallavik.Framework.App
Imports MyDownloader.Core
Imports System.IO
#End Region
Namespace Jallavik.Framework.AutoUpdater.Alfred
''' <summary>
''' Gestisce il download aggiornamenti
''' </summary>
''' <remarks></remarks>
Partial Public Class clAutoUpdater
    Inherits absAutoUpdater


#Region " Properties "
    ''' <summary>
    ''' Ottiene la versione voluta dall'utente (quella scelta nel combo di Licensing)
    ''' </summary>
    ''' <remarks></remarks>
    Private sWantedVersion As String
    ''' <summary>
    ''' Ottiene la versione voluta dall'utente (quella scelta nel combo di Licensing)
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Property WantedVersion As String
        Get
            Return sWantedVersion
        End Get
        Protected Set(value As String)
            sWantedVersion = value
        End Set
    End Property
    ''' <summary>
    ''' Ottiene la data di release della versione indicata
    ''' </summary>
    ''' <remarks></remarks>
    Private dtWantedVersionReleasedAt As Date
    ''' <summary>
    ''' Ottiene la data di release della versione indicata
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Property WantedVersionReleasedAt As Date
        Get
            Return dtWantedVersionReleasedAt
        End Get
        Protected Set(value As Date)
            dtWantedVersionReleasedAt = value
        End Set
    End Property
    ''' <summary>
    ''' Ottiene o imposta se gli aggiornameni terminati devono essere eseguiti immediamente dopo la loro applicazione
    ''' </summary>
    ''' <remarks></remarks>
    Private boUpdatesAutostart As Boolean
    ''' <summary>
    ''' Ottiene o imposta se gli aggiornameni terminati devono essere eseguiti immediamente dopo la loro applicazione
    ''' </summary>
    ''' <remarks></remarks>
    Public Property UpdatesAutostart As Boolean
        Get
            Return boUpdatesAutostart
        End Get
        Set(value As Boolean)
            ' The handler is acted on only when the value changes. It is always removed before any
            ' add, so ProcessExit never holds two copies of it; setting False simply leaves it
            ' detached.
            If (Not Equals(value, boUpdatesAutostart)) Then
                RemoveHandler AppDomain.CurrentDomain.ProcessExit, AddressOf Me.CurrentDomain_ProcessExit

                If (value) Then
                    'Override in current execution
                    AddHandler AppDomain.CurrentDomain.ProcessExit, AddressOf Me.CurrentDomain_ProcessExit
                    boUpdatesAutostart = True
                Else
                    boUpdatesAutostart = False
                End If
            End If
        End Set
    End Property
    Private cSettings As clAutoUpdaterSettings
    Public ReadOnly Property Settings As clAutoUpdaterSettings
        Get
            ' Settings are created on first use from AutoUpdaterVersion. The constructor sets
            ' cSettings to Nothing, so nothing is loaded until needed.
            If (cSettings Is Nothing) Then cSettings = New clAutoUpdaterSettings(AutoUpdaterVersion)
            Return cSettings
        End Get
    End Property
    Public Overrides ReadOnly Property AutoUpdaterVersion As String
        Get
            Return "clAutoUpdater"
        End Get
    End Property
    ''' <summary>
    ''' Returns the downloaded patch.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property LocalFile As String
        Get
            ' While a download object is held, its file is reported. Otherwise the patch path
            ' saved in the settings is returned, which can be empty.
            If (Not UPDDownloader Is Nothing) Then
                Return UPDDownloader.LocalFile
            Else
                Return Me.Settings.UpdatePatchFile
            End If
        End Get
    End Property
    Public Overrides ReadOnly Property DefaultLocalFile As String
        Get
            Dim sOutput As String = MyBase.DefaultLocalFile
            ' The base class value wins when set. The fallback name depends on the version: a
            ' wanted version ending in "P" (for example "3.2P") gives "Patch-" plus the product
            ' code and the lowercased UPDATE_TYPE_PATCHER extension; any other version gives the
            ' "Update-" name.
            If (String.IsNullOrEmpty(sOutput)) Then
                If (Not String.IsNullOrEmpty(WantedVersion) AndAlso WantedVersion.EndsWith("P")) Then
                    sOutput = Path.Combine(DefaultLocalFolder, "Patch-" & BaseApp.Current.ProductInternalCode & "." & UPDATE_TYPE_PATCHER.ToLowerInvariant)
                Else
                    sOutput = Path.Combine(DefaultLocalFolder, "Update-" & BaseApp.Current.ProductInternalCode & "." & UPDATE_TYPE_UPDATER.ToLowerInvariant)
                End If
            End If
            Return sOutput
        End Get
    End Property
    Private cParent As Nduja.Alfred.clBaseNdujaGUI
    Protected Overridable ReadOnly Property Parent As Nduja.Alfred.clBaseNdujaGUI
        Get
            Return cParent
        End Get
    End Property
#End Region


#Region " Constructor "
    Public Sub New(cParentNEW As Nduja.Alfred.clBaseNdujaGUI)
        Me.cParent = cParentNEW
        Me.sWantedVersion = String.Empty
        dtWantedVersionReleasedAt = Date.MinValue
        Me.boUpdatesAutostart = False
        Me.cSettings = Nothing
    End Sub
#End Region


#Region " Public Methods "
    Public Overrides Function CheckUpdates(boForceEventDisplay As Boolean) As Boolean
        ' When the caller forces event display, the parent's display severity becomes None;
        ' otherwise it becomes DBGDebug.
        Me.Parent.DisplaySeverity = If(boForceEventDisplay, Jallavik.Framework.Core.Log.enGlobalLoggerSeverity.None, Jallavik.Framework.Core.Log.enGlobalLoggerSeverity.DBGDebug)
        Return CheckUpdates()
    End Function
    Public Overrides Function CheckUpdates() As Boolean
        'Mi comporto diversamente. Se c'è un valore nel registro, non devo cercare aggiornamento (se non sono arrivato a install.completed)
        Dim boOutput As Boolean = False
        Try
            ' Only a download that has already finished matters here. Any other saved state
            ' returns False.
            If (Settings.UpdateInstallState = "Ended") Then
                'Devo controllare di aver installato una versione diversa, talvolta succede che l'utente installi
                'una versione diversa da quella scaricata, ho installato una versione OLD da PATCH, nel registro ho
                'la resiciduo della PATCH
                Dim sLicensedVersion As String = Parent.GetLicenseValue(Of String)(enNdujaValueType.CustomProperty, String.Empty)
                ' A match means the downloaded version is now the licensed one, so the cycle
                ' closes, the package is deleted and False is returned. A mismatch, such as an
                ' older version installed, returns True so the update is offered again.
                If (Settings.UpdateProductCode = sLicensedVersion) Then
                    Settings.UpdateInstallState = "Completed"
                    'Cancello la versione precedente!
                    If (File.Exists(Settings.UpdatePatchFile)) Then
                        File.Delete(Settings.UpdatePatchFile)
                    End If
                    'SAVE
                    Settings.SaveToRegistry()
                Else
                    'Mostro l'autoupdate!!!
                    boOutput = True
                End If
            End If
        Catch ex As Exception
            ' A failure is logged and reported as "no update to show".
            boOutput = False
            BaseApp.Current.GlobalLogger.Append(AREA, ex)
        End Try
        Return boOutput
    End Function
    ''' <summary>
    ''' Download automatico degli aggiornamenti disponibili
    ''' </summary>
    ''' <remarks></remarks>
    Friend Overloads Function StartDownload(sDownloadUrl As String, sVersion As String, dtReleasedAt As Date) As Boolean
        ' The target is stored first because the parameterless StartDownload reads URL,
        ' WantedVersion and WantedVersionReleasedAt.
        Me.URL = sDownloadUrl
        Me.WantedVersion = sVersion
        Me.WantedVersionReleasedAt = dtReleasedAt
        Return StartDownload()
    End Function
    ''' <summary>
    ''' Download automatico degli aggiornamenti disponibili
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Function StartDownload() As Boolean
        Dim boOutput As Boolean = False
        Try
            ' An empty URL returns False and leaves the settings and handlers untouched.
            If (Not String.IsNullOrEmpty(Me.URL)) Then
                'Non uso Async perchè cerco di iniziare preso una download che mi da' errore, attendere!
                RemoveHandler Ended, AddressOf Me.clAutoUpdater_Ended
                ' Removing before adding keeps a single subscription when StartDownload is called
                ' more than once.
                RemoveHandler Paused, AddressOf Me.clAutoUpdater_Paused
                AddHandler Ended, AddressOf Me.clAutoUpdater_Ended
                AddHandler Paused, AddressOf Me.clAutoUpdater_Paused
                'Inizio
                Dim boAlreadyDownloading As Boolean = False
                ' The task description ties a download to this updater and version, for example
                ' "clAutoUpdater_3.2P". This lets an unfinished download from a previous run be
                ' found again in the manager.
                Dim sTaskDescription As String = AutoUpdaterVersion & "_" & WantedVersion
                If (MyDownloader.Core.DownloadManager.Instance.Downloads.Count > 0) Then
                    Dim dwDownloader As Downloader
                    For Each dwDownloader In MyDownloader.Core.DownloadManager.Instance.Downloads
                        'Like Me
                        If (Equals(dwDownloader.TaskDescription, sTaskDescription)) Then
                            ' Only the first matching download is resumed; the loop exits after
                            ' it.
                            UPDDownloader = dwDownloader
                            'Ho già una download, recupero stato
                            If (Not Equals(UPDDownloader.ResourceLocation.URL, Me.URL)) Then
                                'Imposto la nuova, probabilmente la copia dell'url di download è cambiata dal server!
                                UPDDownloader.ResourceLocation.URL = Me.URL
                            End If
                            ' The resumed download is pointed at the current URL before
                            ' restarting, since the server address may have changed since it was
                            ' created.
                            UPDDownloader.Start()
                            BaseApp.Current.GlobalLogger.AppendFormatLine(AREA, Framework.Core.Log.enGlobalLoggerSeverity.Info, BaseApp.GetString("Ripreso il download iniziato in data {0}"), New String() {UPDDownloader.CreatedDateTime})

                            StartedDateTime = Now
                            EndedDateTime = Nothing
                            boAlreadyDownloading = True
                            Exit For
                        End If
                    Next
                End If
                If (Not boAlreadyDownloading) Then
                    Dim resDestination As ResourceLocation = ResourceLocation.FromURL(Me.URL)
                    ' A new download is saved to DefaultLocalFile and tagged below so a later call
                    ' can find and resume it.
                    UPDDownloader = DownloadManager.Instance.Add(resDestination, Nothing, Me.DefaultLocalFile, 4, True)
                    UPDDownloader.TaskDescription = sTaskDescription
                    BaseApp.Current.GlobalLogger.AppendFormatLine(AREA, Framework.Core.Log.enGlobalLoggerSeverity.Info, BaseApp.GetString("Inizio download aggiornamenti da {0}"), New String() {resDestination.URL.ToString()})

                    StartedDateTime = Now
                    EndedDateTime = Nothing
                End If
                'Salvo i dati nel registro
                Settings.UpdatePatchFile = String.Empty
                Settings.UpdateInstallState = "Downloading"
                Settings.UpdateProductCode = Me.WantedVersion
                Settings.UpdateProductCodeReleaseDate = Me.WantedVersionReleasedAt
                ' The update type comes from the DefaultLocalFile extension, compared in upper
                ' case against UPDATE_TYPE_PATCHER. The Ended handler later acts on the values
                ' "EXE" and "ZIP".
                Settings.UpdateType = If(Me.DefaultLocalFile.ToUpperInvariant.EndsWith("." & UPDATE_TYPE_PATCHER), UPDATE_TYPE_PATCHER, UPDATE_TYPE_UPDATER)
                ' The state is saved before the download finishes, so a restart can resume by task
                ' description and knows which version was expected.
                Settings.SaveToRegistry()
                boOutput = True
            End If
        Catch ex As Exception
            boOutput = False
            ' After a failure the handlers are detached, so a partly created download cannot
            ' trigger the install flow.
            RemoveHandler Ended, AddressOf Me.clAutoUpdater_Ended
            RemoveHandler Paused, AddressOf Me.clAutoUpdater_Paused
            BaseApp.Current.GlobalLogger.Append(AREA, ex)
        Finally
            ' UpdatesAvailable is set in every case, including after a failure, and mirrors
            ' whether the download started.
            UpdatesAvailable = boOutput
        End Try
        Return boOutput
    End Function
    ''' <summary>
    ''' Avvio dell'installazione dell'update non installato.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Function StartUpdate() As Boolean
        ' When the launcher starts, the app is asked to close. If it agrees, the patch is applied
        ' from the ProcessExit handler once the process ends. If the launcher fails, the queued
        ' events are shown.
        If (proLauncherLaunch()) Then
            'Can Close?
            If (BaseApp.Current.MustClose()) Then
                'Setto l'autostart per attendere la cancellazioen delle istanze
                UpdatesAutostart = True
            End If
        Else
            BaseApp.Current.EventMan.Display()
        End If
        ' Returns True only when autostart is armed, either now or by an earlier call.
        Return UpdatesAutostart
    End Function
    ''' <summary>
    ''' Pausa il download del nuovo aggiornamento.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub PauseDownload()
        Try
            ' The downloader is held in a local and UPDDownloader is cleared before pausing. While
            ' the pause is pending, LocalFile falls back to the saved settings.
            Dim dwDownload As Downloader = Me.UPDDownloader
            Dim ehPaused As EventHandler = Sub(sender As Object, e As EventArgs)
                                               ' This one-shot handler acts only for this same
                                               ' downloader once it reports Paused. It then
                                               ' detaches itself, restores UPDDownloader, copies
                                               ' the state and raises Paused.
                                               If (sender IsNot Nothing) AndAlso (sender Is dwDownload) AndAlso (dwDownload.State = DownloaderState.Paused) Then
                                                   RemoveHandler dwDownload.StateChanged, ehPaused
                                                   Me.UPDDownloader = dwDownload
                                                   Me.State = CType(dwDownload.State, enDownloaderState)
                                                   Me.OnPaused()
                                               End If
                                           End Sub
            Persister.PauseSaving = False
            UPDDownloader = Nothing
            ' With no active download, dwDownload is Nothing and the failure is caught and logged
            ' below.
            AddHandler dwDownload.StateChanged, ehPaused
            dwDownload.Pause()
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(AREA, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Pausa il download del nuovo aggiornamento.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub PauseDownload(boNonInsistere As Boolean)
        ' The flag is ignored; every overload pauses the same way.
        PauseDownload()
    End Sub
    ''' <summary>
    ''' Pausa il download del nuovo aggiornamento.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub PauseDownload(boNonInsistere As Boolean, frm As Form)
        PauseDownload()
    End Sub
    ''' <summary>
    ''' Applies the patch to the initial structure.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function ApplyPatch(sFileName As String) As Boolean
        Dim boOutput As Boolean = False
        Try
            ' The file is launched only when the launcher is already running; otherwise the result
            ' is False.
            If (Me.Launcher.IsLaunched) Then
                boOutput = Me.Launcher.LaunchFile(sFileName)
            End If
        Catch ex As Exception
            boOutput = False
            ' A launch error is reported as event 312, with the file name as its argument.
            BaseApp.Current.EventMan.Generate(312, ex, New String() {sFileName})
        Finally
            If (Not boOutput) Then
                ' On any failure the default download folder is opened.
                BaseApp.OpenURL(Me.DefaultLocalFolder)
            End If
        End Try
        Return boOutput
    End Function
    ''' <summary>
    ''' Delete the patch from te local file..
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function DeletePatch() As Jallavik.Framework.Core.Log.enMsgBoxResult
        Dim eOutput As Jallavik.Framework.Core.Log.enMsgBoxResult = MyBase.DeletePatch()
        ' Yes, Ok or None count as a confirmed deletion: the URL is cleared and the settings are
        ' reset and saved. Any other answer keeps the current update state.
        If (eOutput = Jallavik.Framework.Core.Log.enMsgBoxResult.Yes) Or (eOutput = Jallavik.Framework.Core.Log.enMsgBoxResult.Ok) Or (eOutput = Jallavik.Framework.Core.Log.enMsgBoxResult.None) Then
            Me.URL = String.Empty
            Me.Settings.SetDefaultValues()
            Me.Settings.SaveToRegistry()
        End If
        Return eOutput
    End Function
    ''' <summary>
    ''' Sends the verification to apply the patch.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Obsolete("Preferire il metodo asincrono AskApplyPatchAsync")>
    Public Overloads Overrides Function AskApplyPatch() As Boolean
        ' Both variants ask about the patch file saved in the settings, not the one held by the
        ' current download.
        Return AskApplyPatch(Me.Settings.UpdatePatchFile)
    End Function
    Public Overrides Function AskApplyPatchAsync() As Task(Of Jallavik.Framework.Core.Log.enMsgBoxResult)
        Return AskApplyPatchAsync(Me.Settings.UpdatePatchFile)
    End Function
    ''' <summary>
    ''' Pause the installation of the patch.
    ''' </summary>
    ''' <returns>False if the download is not working.</returns>
    ''' <remarks></remarks>
    Protected Overrides Function proAskPauseDownload() As Boolean
        ' Asking to pause makes sense only while downloading. In any other state False is returned
        ' without asking.
        If (State = enDownloaderState.Working) Then
            Return MyBase.proAskPauseDownload()
        Else
            Return False
        End If
    End Function
#End Region


#Region " Events "
    Private Sub clAutoUpdater_Paused(sender As Object, e As EventArgs)
        ' After a pause, both handlers are dropped, so a later end of this download does not start
        ' the install prompt. StartDownload attaches them again when resumed.
        If (Not sender Is Nothing) AndAlso (TypeOf sender Is Downloader) Then
            RemoveHandler Paused, AddressOf Me.clAutoUpdater_Paused
            'Rimuove questa funzione che altrimenti fa partire l'aggiornamento
            RemoveHandler Ended, AddressOf Me.clAutoUpdater_Ended
        End If
    End Sub
    Private Sub CurrentDomain_ProcessExit(sender As Object, e As EventArgs)
        If (UpdatesAutostart) Then
            ' Clearing the flag first also detaches this handler through the property setter, so
            ' it runs only once.
            UpdatesAutostart = False
            ' The patch is applied only when a file was resolved and the download reached "Ended".
            ' If the launch fails, the queued events are displayed.
            If (Not String.IsNullOrEmpty(Settings.UpdatePatchFile)) AndAlso (Settings.UpdateInstallState = "Ended") AndAlso (Not ApplyPatch(Settings.UpdatePatchFile)) Then
                BaseApp.Current.EventMan.Display()
            End If
        End If
    End Sub
    Private Async Sub clAutoUpdater_Ended(sender As Object, e As EventArgs)
        If (Not sender Is Nothing) AndAlso (TypeOf sender Is Downloader) Then
            ' Handlers are detached first, so a repeated Ended signal cannot start a second
            ' prompt.
            RemoveHandler Me.Ended, AddressOf Me.clAutoUpdater_Ended
            RemoveHandler Me.Paused, AddressOf Me.clAutoUpdater_Paused
            Dim dwDownloader As Downloader = CType(sender, Downloader)
            URL = String.Empty
            WantedVersion = String.Empty
            WantedVersionReleasedAt = Date.MinValue
            Settings.UpdateInstallState = "Ended"
            Settings.UpdatePatchFile = String.Empty
            ' An "EXE" package is run as downloaded. A "ZIP" package is extracted and searched,
            ' and any other type leaves UpdatePatchFile empty.
            If (Me.Settings.UpdateType = "EXE") Then
                Settings.UpdatePatchFile = dwDownloader.LocalFile
            ElseIf (Me.Settings.UpdateType = "ZIP") Then
                'Se è updater
                Dim objBLOBMan As New clBLOBMan
                ' Each product code gets its own temp folder, for example "3.2P" under the user's
                ' Temp directory. It is deleted and recreated so files from an earlier extraction
                ' cannot be mistaken for this one.
                Dim sTempFolderByVersion As String = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, Me.Settings.UpdateProductCode)
                Dim sUpdaterFile As String = Path.Combine(sTempFolderByVersion, "Update-" & BaseApp.Current.ProductInternalCode & ".exe")
                Dim sPatcherFile As String = Path.Combine(sTempFolderByVersion, "PATCHER" & "." & "EXE")
                BaseApp.Current.GlobalLogger.AppendFormatLine("Autoupdate", Jallavik.Framework.Core.Log.enGlobalLoggerSeverity.Info, BaseApp.GetString("Decompressione dell'update scaricato in {0}..."), New String() {sTempFolderByVersion})
                Try
                    If (Directory.Exists(sTempFolderByVersion)) Then Directory.Delete(sTempFolderByVersion, True)
                    Directory.CreateDirectory(sTempFolderByVersion)
                    objBLOBMan.UnZipFile(dwDownloader.LocalFile, sTempFolderByVersion)
                Catch ex As Exception
                    BaseApp.Current.GlobalLogger.Append(AREA, ex)
                End Try
                ' The updater executable takes precedence over PATCHER.EXE when both are present.
                If (IO.File.Exists(sUpdaterFile)) Then
                    Settings.UpdatePatchFile = sUpdaterFile
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autoupdate", Jallavik.Framework.Core.Log.enGlobalLoggerSeverity.Info, BaseApp.GetString("Trovato updater in {0}..."), New String() {sUpdaterFile})
                ElseIf (IO.File.Exists(sPatcherFile)) Then
                    Settings.UpdatePatchFile = sPatcherFile
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autoupdate", Jallavik.Framework.Core.Log.enGlobalLoggerSeverity.Info, BaseApp.GetString("Trovato patcher in {0}..."), New String() {sPatcherFile})
                Else
                    ' When neither file exists, UpdatePatchFile stays empty, and
                    ' CurrentDomain_ProcessExit will not apply anything.
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Autoupdate", Jallavik.Framework.Core.Log.enGlobalLoggerSeverity.Critical, BaseApp.GetString("Patcher o updater non trovato"), New String() {})
                End If
            End If
            'SAVE THE SETTINGS!
            Settings.SaveToRegistry()
            ' The settings are saved before the prompt, so CheckUpdates finds the "Ended" state
            ' even if the app closes while the question is open.
            Dim res As Jallavik.Framework.Core.Log.enMsgBoxResult = Await AskApplyPatchAsync(Settings.UpdatePatchFile)
            ' Only an explicit Yes starts the update; any other answer leaves the package in place
            ' for the next CheckUpdates.
            If (res = Jallavik.Framework.Core.Log.enMsgBoxResult.Yes) Then
                'Lancio autoupdate se voluto!
                StartUpdate()
            End If
        End If
    End Sub
#End Region


End Class
End Namespace
