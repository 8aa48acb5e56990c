Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports System.Web
Imports System.Drawing
Imports System.Security.Cryptography.X509Certificates

Imports MyDownloader.Core
Imports MyDownloader.Core.Common
Imports MyDownloader.Extension.PersistedList

Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log

Namespace Jallavik.Framework.AutoUpdater.Core
    ''' <summary>
    ''' Base class used to manage autoupdates
    ''' </summary>
    ''' <remarks></remarks>
    Public MustInherit Class absAutoupdater
#Region "Variabili"
        Protected deleUserAction As deleEventDisplayAsyncronous = Nothing

        Private cEvents As EventHandlerList
        Private sbLog As StringBuilder = Nothing
        Protected boUpdatesAvailable As Boolean = False
        Private cLauncher As clLauncher = Nothing
        Private bState As enDownloaderState = enDownloaderState.NeedToPrepare
        Private dtStartedDateTime As Date = Nothing
        Private dtEndedDateTime As Date = Nothing
        Private sDefaultLocalFolder As String = String.Empty
        Private sURL As String = String.Empty
        Private cUPDDownloader As Downloader = Nothing
        Private cPersister As PersistedDownLoadListExtension = Nothing
#End Region 'Variabili

#Region "M&P"
#Region "Downloader"
        Public MustOverride Function CheckUpdates(boVerbose As Boolean) As Boolean
        Public MustOverride Function StartDownload() As Boolean
#End Region 'Downloader
#Region "Events"
        Protected ReadOnly Property Events() As EventHandlerList
            Get
                If (Me.cEvents Is Nothing) Then
                    Me.cEvents = New EventHandlerList()
                End If
                Return Me.cEvents
            End Get
        End Property

        Public Custom Event LogChanged As EventHandler
            AddHandler(value As EventHandler)
                Dim cHandler As EventHandler = CType(Events.Item("LogChanged"), EventHandler)
                If cHandler Is Nothing Then
                    Events.AddHandler("LogChanged", value)
                Else
                    Events.Item("LogChanged") = CType([Delegate].Combine(cHandler, value), EventHandler)
                End If
            End AddHandler
            RemoveHandler(value As EventHandler)
                Dim cHandler As EventHandler = CType(Events.Item("LogChanged"), EventHandler)
                If cHandler Is Nothing Then
                    Events.RemoveHandler("LogChanged", value)
                Else
                    Events.Item("LogChanged") = CType([Delegate].Remove(cHandler, value), EventHandler)
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
                Dim cHandler As EventHandler = CType(Events.Item("LogChanged"), EventHandler)
                If cHandler IsNot Nothing Then
                    cHandler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        Protected Overridable Sub OnStarted()
            If Not (Me.cEvents Is Nothing OrElse Me.Events.Item("Started") Is Nothing) Then
                RaiseEvent Started(Me.UPDDownloader, EventArgs.Empty)
            End If
        End Sub
        Public Custom Event Started As EventHandler
            AddHandler(value As EventHandler)
                Dim cHandler As EventHandler = CType(Events.Item("Started"), EventHandler)
                If cHandler Is Nothing Then
                    Events.AddHandler("Started", value)
                Else
                    Events.Item("Started") = CType([Delegate].Combine(cHandler, value), EventHandler)
                End If
            End AddHandler
            RemoveHandler(value As EventHandler)
                Dim cHandler As EventHandler = CType(Events.Item("Started"), EventHandler)
                If cHandler Is Nothing Then
                    Events.RemoveHandler("Started", value)
                Else
                    Events.Item("Started") = CType([Delegate].Remove(cHandler, value), EventHandler)
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
                Dim cHandler As EventHandler = CType(Events.Item("Started"), EventHandler)
                If cHandler IsNot Nothing Then
                    cHandler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        Protected Overridable Sub OnPaused()
            If Not (Me.cEvents Is Nothing OrElse Me.Events.Item("Paused") Is Nothing) Then
                RaiseEvent Paused(Me.UPDDownloader, EventArgs.Empty)
            End If
        End Sub
        Public Custom Event Paused As EventHandler
            AddHandler(value As EventHandler)
                Dim cHandler As EventHandler = CType(Events.Item("Paused"), EventHandler)
                If cHandler Is Nothing Then
                    Events.AddHandler("Paused", value)
                Else
                    Events.Item("Paused") = CType([Delegate].Combine(cHandler, value), EventHandler)
                End If
            End AddHandler
            RemoveHandler(value As EventHandler)
                Dim cHandler As EventHandler = CType(Events.Item("Paused"), EventHandler)
                If cHandler Is Nothing Then
                    Events.RemoveHandler("Paused", value)
                Else
                    Events.Item("Paused") = CType([Delegate].Remove(cHandler, value), EventHandler)
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
                Dim cHandler As EventHandler = CType(Events.Item("Paused"), EventHandler)
                If cHandler IsNot Nothing Then
                    cHandler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        Protected Overridable Sub OnAborted()
            If Not (Me.cEvents Is Nothing OrElse Me.Events.Item("Aborted") Is Nothing) Then
                RaiseEvent Aborted(Me.UPDDownloader, EventArgs.Empty)
            End If
        End Sub
        Public Custom Event Aborted As EventHandler
            AddHandler(value As EventHandler)
                Dim cHandler As EventHandler = CType(Events.Item("Aborted"), EventHandler)
                If cHandler Is Nothing Then
                    Events.AddHandler("Aborted", value)
                Else
                    Events.Item("Aborted") = CType([Delegate].Combine(cHandler, value), EventHandler)
                End If
            End AddHandler
            RemoveHandler(value As EventHandler)
                Dim cHandler As EventHandler = CType(Events.Item("Aborted"), EventHandler)
                If cHandler Is Nothing Then
                    Events.RemoveHandler("Aborted", value)
                Else
                    Events.Item("Aborted") = CType([Delegate].Remove(cHandler, value), EventHandler)
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
                Dim cHandler As EventHandler = CType(Events.Item("Aborted"), EventHandler)
                If cHandler IsNot Nothing Then
                    cHandler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        Protected Overridable Sub OnEnded()
            If Not (Me.cEvents Is Nothing OrElse Me.Events.Item("Ended") Is Nothing) Then
                RaiseEvent Ended(Me.UPDDownloader, EventArgs.Empty)
            End If
        End Sub
        Public Custom Event Ended As EventHandler
            AddHandler(value As EventHandler)
                Dim cHandler As EventHandler = CType(Events.Item("Ended"), EventHandler)
                If cHandler Is Nothing Then
                    Events.AddHandler("Ended", value)
                Else
                    Events.Item("Ended") = CType([Delegate].Combine(cHandler, value), EventHandler)
                End If
            End AddHandler
            RemoveHandler(value As EventHandler)
                Dim cHandler As EventHandler = CType(Events.Item("Ended"), EventHandler)
                If cHandler Is Nothing Then
                    Events.RemoveHandler("Ended", value)
                Else
                    Events.Item("Ended") = CType([Delegate].Remove(cHandler, value), EventHandler)
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
                Dim cHandler As EventHandler = CType(Events.Item("Ended"), EventHandler)
                If cHandler IsNot Nothing Then
                    cHandler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        Public Custom Event StateChanged As EventHandler
            AddHandler(value As EventHandler)
                Dim cHandler As EventHandler = CType(Events.Item("StateChanged"), EventHandler)
                If cHandler Is Nothing Then
                    Events.AddHandler("StateChanged", value)
                Else
                    Events.Item("StateChanged") = CType([Delegate].Combine(cHandler, value), EventHandler)
                End If
            End AddHandler
            RemoveHandler(value As EventHandler)
                Dim cHandler As EventHandler = CType(Events.Item("StateChanged"), EventHandler)
                If cHandler Is Nothing Then
                    Events.RemoveHandler("StateChanged", value)
                Else
                    Events.Item("StateChanged") = CType([Delegate].Remove(cHandler, value), EventHandler)
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
                Dim cHandler As EventHandler = CType(Events.Item("StateChanged"), EventHandler)
                If cHandler IsNot Nothing Then
                    cHandler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event
#End Region 'Events
#Region "Log"
        Public Overridable Property Log As String
            Get
                If sbLog Is Nothing Then
                    sbLog = New StringBuilder(1024)
                    Return String.Empty
                Else
                    Return sbLog.ToString
                End If
            End Get
            Set(value As String)
                If String.IsNullOrEmpty(value) Then
                    sbLog = Nothing
                Else
                    If sbLog Is Nothing Then
                        sbLog = New StringBuilder(1024)
                    End If
                    sbLog.AppendLine(CStr(Date.Now) & " - " & value)
                End If

                If Events.Item("LogChanged") IsNot Nothing Then
                    RaiseEvent LogChanged(Me, EventArgs.Empty)
                End If
            End Set
        End Property
#End Region 'Log
#Region "Generali"
        Public Overridable Property UpdatesAvailable() As Boolean
            Get
                Return Me.boUpdatesAvailable
            End Get
            Protected Set(value As Boolean)
                If Me.boUpdatesAvailable <> value Then
                    Me.boUpdatesAvailable = value
                    If Events.Item("UpdatesAvailableChanged") IsNot Nothing Then
                        RaiseEvent UpdatesAvailableChanged(Me, EventArgs.Empty)
                    End If
                End If
            End Set
        End Property
        Public Custom Event UpdatesAvailableChanged As EventHandler
            AddHandler(value As EventHandler)
                Dim cHandler As EventHandler = CType(Events.Item("UpdatesAvailableChanged"), EventHandler)
                If cHandler Is Nothing Then
                    Events.AddHandler("UpdatesAvailableChanged", value)
                Else
                    Events.Item("UpdatesAvailableChanged") = CType([Delegate].Combine(cHandler, value), EventHandler)
                End If
            End AddHandler
            RemoveHandler(value As EventHandler)
                Dim cHandler As EventHandler = CType(Events.Item("UpdatesAvailableChanged"), EventHandler)
                If cHandler Is Nothing Then
                    Events.RemoveHandler("UpdatesAvailableChanged", value)
                Else
                    Events.Item("UpdatesAvailableChanged") = CType([Delegate].Remove(cHandler, value), EventHandler)
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
                Dim cHandler As EventHandler = CType(Events.Item("UpdatesAvailableChanged"), EventHandler)
                If cHandler IsNot Nothing Then
                    cHandler.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        Public ReadOnly Property Launcher As clLauncher
            Get
                If cLauncher Is Nothing Then
                    cLauncher = New clLauncher
                End If
                Return cLauncher
            End Get
        End Property
#End Region
#Region "Progressione"
        Public Overridable Property State As enDownloaderState
            Get
                Return bState
            End Get
            Protected Set(value As enDownloaderState)
                If value <> bState Then
                    bState = value
                    If Events.Item("StateChanged") IsNot Nothing Then
                        RaiseEvent StateChanged(Me, EventArgs.Empty)
                    End If
                End If
            End Set
        End Property

        Public Overridable ReadOnly Property StateImage(iSize As Integer) As Image
            Get
                If iSize = 16 Then
                    Select Case State
                        Case enDownloaderState.Ended
                            Return My.Resources.UpdEndeds16
                        Case enDownloaderState.EndedWithError
                            Return My.Resources.UpdEndedWithErrors16
                        Case enDownloaderState.NeedToPrepare, enDownloaderState.Preparing, enDownloaderState.WaitingForReconnect, enDownloaderState.Prepared
                            Return My.Resources.UpdWaitings16
                        Case enDownloaderState.Pausing
                            Return My.Resources.UpdPauseds16
                        Case enDownloaderState.Working
                            Return My.Resources.UpdWorkings16
                        Case Else
                            Return My.Resources.UpdZZZs16
                    End Select
                Else
                    Select Case State
                        Case enDownloaderState.Ended
                            Return My.Resources.globeEndeds32
                        Case enDownloaderState.EndedWithError
                            Return My.Resources.globeErrors32
                        Case enDownloaderState.NeedToPrepare, enDownloaderState.Preparing, _
                            enDownloaderState.WaitingForReconnect, enDownloaderState.Prepared
                            Return My.Resources.globeWaits32
                        Case enDownloaderState.Pausing
                            Return My.Resources.globePauseds32
                        Case enDownloaderState.Working
                            Return My.Resources.globeWorkings32
                        Case Else
                            Return My.Resources.globes32
                    End Select
                End If
            End Get
        End Property

        Public Overridable ReadOnly Property Progress() As Double
            Get
                If cUPDDownloader IsNot Nothing Then
                    If cUPDDownloader.FileSize > 0 Then
                        Return cUPDDownloader.Transfered * 100 / cUPDDownloader.FileSize
                    Else
                        Return 0
                    End If
                Else
                    Return 0
                End If
            End Get
        End Property

        Public Overridable ReadOnly Property CreatedDateTime() As DateTime
            Get
                If cUPDDownloader IsNot Nothing Then
                    Return cUPDDownloader.CreatedDateTime
                Else
                    Return Nothing
                End If
            End Get
        End Property

        Public Overridable Property StartedDateTime() As DateTime
            Get
                Return Me.dtStartedDateTime
            End Get
            Protected Set(value As DateTime)
                Me.dtStartedDateTime = value
            End Set
        End Property

        Public Overridable Property EndedDateTime() As DateTime
            Get
                If Not dtEndedDateTime = Nothing Then
                    Return Me.dtEndedDateTime
                Else
                    Return Now
                End If
            End Get
            Set(value As DateTime)
                Me.dtEndedDateTime = value
            End Set
        End Property

        Public Overridable ReadOnly Property FileSize() As Long
            Get
                If cUPDDownloader IsNot Nothing Then
                    Return cUPDDownloader.FileSize
                Else
                    Return 0
                End If
            End Get
        End Property

        Public Overridable Property LastError As Exception
            Get
                If cUPDDownloader IsNot Nothing Then
                    Return cUPDDownloader.LastError
                Else
                    Return Nothing
                End If
            End Get
            Protected Friend Set(value As Exception)
                If cUPDDownloader IsNot Nothing Then
                    cUPDDownloader.LastError = value
                End If
            End Set
        End Property

        Public Overridable ReadOnly Property Left() As TimeSpan
            Get
                If cUPDDownloader IsNot Nothing Then
                    Return cUPDDownloader.Left
                End If
            End Get
        End Property

        Public Overridable ReadOnly Property Elapsed() As TimeSpan
            Get
                Return Me.EndedDateTime.Subtract(Me.StartedDateTime)
            End Get
        End Property
#End Region 'Progressione

#Region "Patch"

        ''' <summary>
        ''' Returns the local file containing the update instructions
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable ReadOnly Property LocalFile() As String
            Get
                If cUPDDownloader IsNot Nothing Then
                    Return cUPDDownloader.LocalFile
                Else
                    Return My.Settings.UpdatePatchFile
                End If
            End Get
        End Property

        ''' <summary>
        ''' Retuns the folder where we expect a local file containing the update instructions to be saved.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Property DefaultLocalFolder() As String
            Get
                If Not String.IsNullOrEmpty(sDefaultLocalFolder) Then
                    Return sDefaultLocalFolder
                Else
                    Return My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData
                End If
            End Get
            Set(value As String)
                sDefaultLocalFolder = value
            End Set
        End Property

        ''' <summary>
        '''  Retruns the local file where we expect a fie tyo be saved when an update is available.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable ReadOnly Property DefaultLocalFile() As String
            Get
                Dim sFileName As String = String.Empty
                Return DefaultLocalFolder & "\Update-" & BaseApp.Current.ProductInternalCode & ".exe"
            End Get
        End Property
#End Region 'Patch

#Region "Update"
        Public Overridable ReadOnly Property Rate() As Double
            Get
                If cUPDDownloader IsNot Nothing Then
                    Return cUPDDownloader.Rate
                Else
                    Return 0
                End If
            End Get
        End Property

        Public Overridable ReadOnly Property StatusMessage() As String
            Get
                If cUPDDownloader IsNot Nothing Then
                    Return cUPDDownloader.StatusMessage
                Else
                    Return String.Empty
                End If
            End Get
        End Property

        Public Overridable ReadOnly Property Transfered() As Long
            Get
                If cUPDDownloader IsNot Nothing Then
                    Return cUPDDownloader.Transfered
                Else
                    Return 0
                End If
            End Get
        End Property
#End Region 'Update

#Region "URI"
        Public Overridable Property URL() As String
            Get
                Return sURL
            End Get
            Protected Set(value As String)
                sURL = value
            End Set
        End Property
#End Region 'URI

#End Region 'M&P
#Region "Funzioni"
        Public Overridable Function CheckUpdates() As Boolean
            Return CheckUpdates(False)
        End Function

        Public Overridable Sub PauseDownload()
            PauseDownload(False, Nothing)
        End Sub

        Public Overridable Sub PauseDownload(boNonInsistere As Boolean)
            PauseDownload(boNonInsistere, Nothing)
        End Sub

        Public Overridable Sub PauseDownload(boNonInsistere As Boolean, frm As Form)
            Try
                Persister.PauseSaving = False
                If Not boNonInsistere Then 'Se non devo insistere esco arrivando comunque alla chiusura
                    Persister.PauseSaving = False
                End If

                If UPDDownloader IsNot Nothing Then 'Se per qualche motivo il downloader non è allocato non devo fare nulla
                    If Not boNonInsistere Then 'Allora devo chiudere e cerco di insistere
                        If frm IsNot Nothing Then
                            BaseApp.Current.ThreadSafeCalls.InvokeSafeMethod2(True, frm, UPDDownloader, "Pause", Nothing)
                        Else 'Provo la chiusura diretta
                            UPDDownloader.Pause()
                        End If
                    Else
                        UPDDownloader.Pause()
                    End If
                End If

            Catch ex As Exception 'Qui se si verifica una eccezione esco senza fare nulla

            End Try
        End Sub

        ''' <summary>
        ''' Executes the patch contained in the given file
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overridable Function ApplyPatch(sFileName As String) As Boolean
            ApplyPatch = False
            Try
                Dim cPSI As New ProcessStartInfo(sFileName)
                cPSI.UseShellExecute = True
                cPSI.Verb = "runas" 'Questo per attivare UAC anche su 2K

                cPSI.ErrorDialog = True
                If Process.Start(cPSI) IsNot Nothing Then
                    ApplyPatch = True
                End If
            Catch ex As Exception
                ApplyPatch = False
                BaseApp.Current.EventMan.Generate(312, ex, sFileName)
            Finally
                BaseApp.OpenURL(Me.DefaultLocalFolder)
            End Try
        End Function


        Public Overridable Function DeletePatch() As Boolean
            Dim boRetVal As Boolean = False
            If BaseApp.Current.EventMan.Generate(304) Then
                Dim bResult As enMsgBoxResult = BaseApp.Current.EventMan.Display()
                If bResult = Jallavik.Framework.Core.Log.enMsgBoxResult.Yes Or bResult = Jallavik.Framework.Core.Log.enMsgBoxResult.Ok Then
                    Dim lFiles As New List(Of String)(2)
                    My.Settings.UpdateLastCheck = Nothing
                    If Not String.IsNullOrEmpty(LocalFile) Then
                        lFiles.Add(LocalFile)
                    End If

                    Try
                        Persister.PauseSaving = False
                        Dim cDown As New List(Of Downloader)
                        For Each itm As Downloader In DownloadManager.Instance.Downloads()
                            If String.IsNullOrEmpty(itm.TaskDescription) OrElse itm.TaskDescription.StartsWith("Autoupdate") Then
                                cDown.Add(itm)
                            End If
                        Next
                        If cDown.Count > 0 Then
                            For Each itm As Downloader In cDown
                                lFiles.Add(itm.LocalFile)
                                DownloadManager.Instance.RemoveDownload(itm)
                                boRetVal = True
                            Next
                        End If
                    Catch ex As Exception

                    End Try

                    Try
                        For Each sFile As String In lFiles
                            If File.Exists(sFile) Then
                                File.Delete(sFile)
                                boRetVal = True
                            End If
                        Next
                    Catch ex As Exception
                    End Try

                    If boRetVal Then
                        Me.UpdatesAvailable = False
                        BaseApp.Current.EventMan.Generate(305)
                        BaseApp.Current.EventMan.Display()
                    Else
                        BaseApp.Current.EventMan.Generate(306)
                    End If
                Else
                    boRetVal = True
                End If
            End If
            Return boRetVal
        End Function

        Public Overridable Function AskResumeDownload() As Boolean
            Dim boRetVal As Boolean = False
            If BaseApp.Current.EventMan.Generate(303) Then
                boRetVal = BaseApp.Current.EventMan.Display(Me.deleUserAction) = enMsgBoxResult.Yes
            End If
            Return boRetVal
        End Function

        Public Overridable Function AskPauseDownload() As Boolean
            Dim boRetVal As Boolean = False
            If Not cUPDDownloader Is Nothing Then
                If cUPDDownloader.RemoteFileInfo IsNot Nothing AndAlso cUPDDownloader.RemoteFileInfo.AcceptRanges Then
                    boRetVal = BaseApp.Current.EventMan.Generate(307)
                Else
                    boRetVal = BaseApp.Current.EventMan.Generate(327)
                End If
            End If

            If boRetVal Then
                boRetVal = BaseApp.Current.EventMan.Display(Me.deleUserAction) = enMsgBoxResult.Ok
            End If
            Return boRetVal
        End Function

        Public Overridable Function AskApplyPatch() As Boolean
            Return AskApplyPatch(LocalFile)
        End Function

        Public Overridable Function AskApplyPatch(sFileName As String) As Boolean
            Dim boRetVal As Boolean = False
            Dim sExcInfo As String = String.Empty
            Dim iMsgID As Integer = 321
            Try
                If Not String.IsNullOrEmpty(sFileName) AndAlso File.Exists(sFileName) AndAlso sFileName.ToUpperInvariant.EndsWith(".EXE") Then
                    Dim c As New X509Certificate2(X509Certificate.CreateFromSignedFile(sFileName))
                    If c.Subject.Contains("Jallavik") AndAlso c.Verify() Then
                        iMsgID = 301
                    End If
                Else
                    iMsgID = 322
                    sExcInfo = BaseApp.GetString("File non trovato")
                End If
            Catch ex As Exception
                iMsgID = 321
            Finally
                If String.IsNullOrEmpty(sExcInfo) Then
                    If BaseApp.Current.EventMan.Generate(iMsgID) Then
                        boRetVal = BaseApp.Current.EventMan.Display(Me.deleUserAction) = Jallavik.Framework.Core.Log.enMsgBoxResult.Ok
                    End If
                Else
                    If BaseApp.Current.EventMan.Generate(iMsgID, sExcInfo) Then
                        boRetVal = BaseApp.Current.EventMan.Display(Me.deleUserAction) = Jallavik.Framework.Core.Log.enMsgBoxResult.Ok
                    End If
                End If
            End Try
            Return boRetVal
        End Function
#End Region 'Funzioni

#Region "Proprietà"
        Protected Overridable Property UPDDownloader() As Downloader
            Get
                Return cUPDDownloader
            End Get
            Set(value As Downloader)
                If cUPDDownloader IsNot value Then
                    If cUPDDownloader IsNot Nothing Then
                        RemoveHandler cUPDDownloader.StateChanged, AddressOf UPDDownloader_StateChanged
                        RemoveHandler cUPDDownloader.RestartingSegment, AddressOf UPDDownloader_RestartingSegment
                        RemoveHandler cUPDDownloader.SegmentFailed, AddressOf UPDDownloader_SegmentFailed
                        RemoveHandler cUPDDownloader.SegmentStarted, AddressOf UPDDownloader_SegmentStarted
                        RemoveHandler cUPDDownloader.SegmentStarting, AddressOf UPDDownloader_SegmentStarting
                        RemoveHandler cUPDDownloader.SegmentStoped, AddressOf UPDDownloader_SegmentStopped
                    End If
                    cUPDDownloader = value
                    If cUPDDownloader IsNot Nothing Then
                        AddHandler cUPDDownloader.StateChanged, AddressOf UPDDownloader_StateChanged
                        AddHandler cUPDDownloader.RestartingSegment, AddressOf UPDDownloader_RestartingSegment
                        AddHandler cUPDDownloader.SegmentFailed, AddressOf UPDDownloader_SegmentFailed
                        AddHandler cUPDDownloader.SegmentStarted, AddressOf UPDDownloader_SegmentStarted
                        AddHandler cUPDDownloader.SegmentStarting, AddressOf UPDDownloader_SegmentStarting
                        AddHandler cUPDDownloader.SegmentStoped, AddressOf UPDDownloader_SegmentStopped
                    End If
                End If
            End Set
        End Property

        Protected Overridable ReadOnly Property Persister() As PersistedDownLoadListExtension
            Get
                If cPersister Is Nothing Then
                    cPersister = CType(BaseApp.Current.GetExtensionByType(GetType(PersistedDownLoadListExtension)), PersistedDownLoadListExtension)
                End If
                Return cPersister
            End Get
        End Property
#End Region 'Proprietà

#Region "Protected Helper"
        Protected Overridable Function proLauncherLaunch() As Boolean
            Dim boRetVal As Boolean = True
            If Not Me.Launcher.IsLaunched Then
                If Me.Launcher.LauncherLaunch Then
                    System.Threading.Thread.Sleep(1000)
                Else
                    boRetVal = False
                End If
            End If
            Return boRetVal
        End Function
#End Region

#Region "Gestione Eventi del downloader"
        Private Sub UPDDownloader_StateChanged(sender As Object, e As EventArgs)
            If UPDDownloader IsNot Nothing Then
                Me.State = cUPDDownloader.State
                If Me.State = enDownloaderState.Ended Then
                    Me.EndedDateTime = Now
                    Me.OnEnded()
                ElseIf Me.State = enDownloaderState.Working Then
                    Me.OnStarted()
                ElseIf Me.State = enDownloaderState.Paused Then
                    Me.OnPaused()
                ElseIf Me.State = enDownloaderState.EndedWithError Then
                    Me.EndedDateTime = Now
                    Me.OnAborted()
                End If
            End If
        End Sub

        Private Sub UPDDownloader_RestartingSegment(sender As Object, e As SegmentEventArgs)
            Log = BaseApp.GetStringFormat("Segmento {0} riavviato su {1}", _
                                          e.Segment.Index, _
                                          e.Downloader.ResourceLocation.URL)
        End Sub

        Private Sub UPDDownloader_SegmentFailed(sender As Object, e As SegmentEventArgs)
            Log = BaseApp.GetStringFormat("Segmento {0} fallito su {1}, errore: {2}", _
                                          e.Segment.Index, _
                                          e.Downloader.ResourceLocation.URL,
                                          e.Segment.LastError.Message)
        End Sub

        Private Sub UPDDownloader_SegmentStarted(sender As Object, e As SegmentEventArgs)
            Log = BaseApp.GetStringFormat("Avviato segmento su {0}, posizione di inizio: {1}; posizione di fine: {2}; dimensione: {3}", _
                                          e.Downloader.ResourceLocation.URL,
                                          ByteFormatter.ToString(e.Segment.InitialStartPosition),
                                          ByteFormatter.ToString(e.Segment.EndPosition),
                                          ByteFormatter.ToString(e.Segment.TotalToTransfer))
        End Sub

        Private Sub UPDDownloader_SegmentStarting(sender As Object, e As SegmentEventArgs)
            Log = BaseApp.GetStringFormat("Avvio segmento su {0}, posizione di inizio: {1}; posizione di fine: {2}; dimensione: {3}", _
                                          e.Downloader.ResourceLocation.URL,
                                          ByteFormatter.ToString(e.Segment.InitialStartPosition),
                                          ByteFormatter.ToString(e.Segment.EndPosition),
                                          ByteFormatter.ToString(e.Segment.TotalToTransfer))
        End Sub

        Private Sub UPDDownloader_SegmentStopped(sender As Object, e As SegmentEventArgs)
            Log = BaseApp.GetStringFormat("Segmento {0} terminato su {1}", _
                                          e.Segment.Index, _
                                          e.Downloader.ResourceLocation.URL)
        End Sub
#End Region 'Gestione Eventi del downloader

    End Class
End Namespace
