Imports System.Runtime.InteropServices
Imports System.ServiceModel
Imports System.Threading
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.App
Imports MyDownloader.Core
Imports MyDownloader.Core.Common
Imports MyDownloader.Extension.PersistedList

Namespace Jallavik.Framework.AutoUpdater.Core

    ''' <summary>Classe che implementa la logica e la struttura degli aggiornamenti automatici.</summary>
    ''' <remarks>Usa come backbone la DLL MyDownload (opensource: <see href="https://sourceforge.net/projects/mydownloader"></see>).</remarks>
    Partial Public MustInherit Class absAutoUpdater
        Implements IDisposable, IGlobalLoggerExtendedListener, IGlobalLoggerDumper

        ' I nomi delle variabili sono in rif.to alla DLL MyDownload

#Region "COSTANTI"

        Public Const AREA As String = "Autoupdate"

        Public Const UPDATE_TYPE_UPDATER As String = "EXE"

        Public Const UPDATE_TYPE_PATCHER As String = "ZIP"

#End Region

#Region "PUBLIC STATIC"

        ''' <summary>Inverte lo stato del servizio di aggiornamento automatico, se attivo lo rende disattivo e viceversa</summary>
        ''' <returns>Lo stato del servizio appena switchato</returns>
        Public Shared Function SwitchAutoUpdateService() As Boolean
            Return SwitchAutoUpdateService(Not BaseApp.Current.AutoUpdateServiceEnabled)
        End Function

        ''' <summary>Setta lo stato del servizio di aggiornamento automatico, interagendo con l'utente</summary>
        ''' <returns>Lo stato del servizio appena switchato</returns>
        Public Shared Function SwitchAutoUpdateService(boActivate As Boolean) As Boolean
            ' Di base le info (tipologia IconPlus) dovrebbero essere auto close, per cui il Boolean settaggio manuale è inutile (si mette false come fosse un warning)
            If Not boActivate Then
                ' Si chiede conferma all'utente, essendo una disattivazione
                If BaseApp.Current.EventMan.Generate(309) AndAlso BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes Then
                    BaseApp.Current.AutoUpdateServiceEnabled = boActivate
                    If BaseApp.Current.EventMan.Generate(310) Then BaseApp.Current.EventMan.Display()
                End If
            Else
                BaseApp.Current.AutoUpdateServiceEnabled = boActivate
                If BaseApp.Current.EventMan.Generate(311) Then BaseApp.Current.EventMan.Display()
            End If

            Return BaseApp.Current.AutoUpdateServiceEnabled
        End Function

#End Region

#Region "EVENTI"

        Protected deleUserAction As deleEventDisplayAsyncronous = Nothing

        Private cEvents As ComponentModel.EventHandlerList = Nothing

        Protected ReadOnly Property Events As ComponentModel.EventHandlerList
            Get
                If cEvents Is Nothing Then
                    cEvents = New ComponentModel.EventHandlerList()
                End If
                Return cEvents
            End Get
        End Property

        ''' <summary>Notifica che lo stato di disponibilità degli aggiornamenti è cambiato</summary>
        ''' <remarks>Si accede al valore preciso tramite <see cref="UpdatesAvailable"/></remarks>
        Public Custom Event UpdatesAvailableChanged As Events.UpdatesAvailableChangedEventHandler(Of EventArgs(Of Boolean))
            AddHandler(value As Events.UpdatesAvailableChangedEventHandler(Of EventArgs(Of Boolean)))
                Dim deleCurrent = CType(Me.Events("UpdatesAvailableChanged"), Events.UpdatesAvailableChangedEventHandler(Of EventArgs(Of Boolean)))
                If deleCurrent Is Nothing Then
                    Me.Events.AddHandler("UpdatesAvailableChanged", value)
                    Return
                End If
                Me.Events("UpdatesAvailableChanged") = CType([Delegate].Combine(deleCurrent, value), Events.UpdatesAvailableChangedEventHandler(Of EventArgs(Of Boolean)))
            End AddHandler
            RemoveHandler(value As Events.UpdatesAvailableChangedEventHandler(Of EventArgs(Of Boolean)))
                Dim deleCurrent = CType(Me.Events("UpdatesAvailableChanged"), Events.UpdatesAvailableChangedEventHandler(Of EventArgs(Of Boolean)))
                If deleCurrent Is Nothing Then
                    Me.Events.RemoveHandler("UpdatesAvailableChanged", value)
                    Return
                End If
                Me.Events("UpdatesAvailableChanged") = CType([Delegate].Remove(deleCurrent, value), Events.UpdatesAvailableChangedEventHandler(Of EventArgs(Of Boolean)))
            End RemoveHandler
            RaiseEvent(sender As Object, e As System.EventArgs)
                Dim deleCurrent = CType(Me.Events("UpdatesAvailableChanged"), Events.UpdatesAvailableChangedEventHandler(Of EventArgs(Of Boolean)))
                If deleCurrent IsNot Nothing Then
                    deleCurrent.Invoke(CType(sender, absAutoUpdater), CType(e, EventArgs(Of Boolean)))
                End If
            End RaiseEvent
        End Event

        ''' <summary>Notifica che lo stato di download è cambiato</summary>
        Public Custom Event StateChanged As Events.StateChangedEventHandler(Of EventArgs(Of Enums.enDownloaderState))
            AddHandler(value As Events.StateChangedEventHandler(Of EventArgs(Of Enums.enDownloaderState)))
                Dim deleCurrent = CType(Me.Events("StateChanged"), Events.StateChangedEventHandler(Of EventArgs(Of Enums.enDownloaderState)))
                If deleCurrent Is Nothing Then
                    Me.Events.AddHandler("StateChanged", value)
                    Return
                End If
                Me.Events("StateChanged") = CType([Delegate].Combine(deleCurrent, value), Events.StateChangedEventHandler(Of EventArgs(Of Enums.enDownloaderState)))
            End AddHandler
            RemoveHandler(value As Events.StateChangedEventHandler(Of EventArgs(Of Enums.enDownloaderState)))
                Dim deleCurrent = CType(Me.Events("StateChanged"), Events.StateChangedEventHandler(Of EventArgs(Of Enums.enDownloaderState)))
                If deleCurrent Is Nothing Then
                    Me.Events.RemoveHandler("StateChanged", value)
                    Return
                End If
                Me.Events("StateChanged") = CType([Delegate].Remove(deleCurrent, value), Events.StateChangedEventHandler(Of EventArgs(Of Enums.enDownloaderState)))
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs(Of Enums.enDownloaderState))
                Dim deleCurrent = CType(Me.Events("StateChanged"), Events.StateChangedEventHandler(Of EventArgs(Of Enums.enDownloaderState)))
                If deleCurrent IsNot Nothing Then
                    deleCurrent.Invoke(CType(sender, absAutoUpdater), e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>Solleva l'evento <see cref="Started"/></summary>
        Protected Overridable Sub OnStarted()
            If cEvents IsNot Nothing AndAlso Me.Events("Started") IsNot Nothing Then
                RaiseEvent Started(UPDDownloader, System.EventArgs.Empty)
            End If
        End Sub

        ''' <summary>Notifica che un elemento di DownLoad è stato avviato</summary>
        Public Custom Event Started As EventHandler
            AddHandler(value As EventHandler)
                Dim deleCurrent = CType(Me.Events("Started"), EventHandler)
                If deleCurrent Is Nothing Then
                    Me.Events.AddHandler("Started", value)
                    Return
                End If
                Me.Events("Started") = CType([Delegate].Combine(deleCurrent, value), EventHandler)
            End AddHandler
            RemoveHandler(value As EventHandler)
                Dim deleCurrent = CType(Me.Events("Started"), EventHandler)
                If deleCurrent Is Nothing Then
                    Me.Events.RemoveHandler("Started", value)
                    Return
                End If
                Me.Events("Started") = CType([Delegate].Remove(deleCurrent, value), EventHandler)
            End RemoveHandler
            RaiseEvent(sender As Object, e As System.EventArgs)
                Dim deleCurrent = CType(Me.Events("Started"), EventHandler)
                If deleCurrent IsNot Nothing Then
                    deleCurrent.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>Solleva l'evento <see cref="Paused"/></summary>
        Protected Overridable Sub OnPaused()
            If cEvents IsNot Nothing AndAlso Me.Events("Paused") IsNot Nothing Then
                RaiseEvent Paused(UPDDownloader, System.EventArgs.Empty)
            End If
        End Sub

        ''' <summary>Notifica che un elemento di DownLoad è stato sospeso</summary>
        Public Custom Event Paused As EventHandler
            AddHandler(value As EventHandler)
                Dim deleCurrent = CType(Me.Events("Paused"), EventHandler)
                If deleCurrent Is Nothing Then
                    Me.Events.AddHandler("Paused", value)
                    Return
                End If
                Me.Events("Paused") = CType([Delegate].Combine(deleCurrent, value), EventHandler)
            End AddHandler
            RemoveHandler(value As EventHandler)
                Dim deleCurrent = CType(Me.Events("Paused"), EventHandler)
                If deleCurrent Is Nothing Then
                    Me.Events.RemoveHandler("Paused", value)
                    Return
                End If
                Me.Events("Paused") = CType([Delegate].Remove(deleCurrent, value), EventHandler)
            End RemoveHandler
            RaiseEvent(sender As Object, e As System.EventArgs)
                Dim deleCurrent = CType(Me.Events("Paused"), EventHandler)
                If deleCurrent IsNot Nothing Then
                    deleCurrent.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>Solleva l'evento <see cref="Aborted"/></summary>
        Protected Overridable Sub OnAborted()
            If cEvents IsNot Nothing AndAlso Me.Events("Aborted") IsNot Nothing Then
                RaiseEvent Aborted(UPDDownloader, System.EventArgs.Empty)
            End If
        End Sub

        ''' <summary>Notifica che un elemento di DownLoad è stato abortito</summary>
        Public Custom Event Aborted As EventHandler
            AddHandler(value As EventHandler)
                Dim deleCurrent = CType(Me.Events("Aborted"), EventHandler)
                If deleCurrent Is Nothing Then
                    Me.Events.AddHandler("Aborted", value)
                    Return
                End If
                Me.Events("Aborted") = CType([Delegate].Combine(deleCurrent, value), EventHandler)
            End AddHandler
            RemoveHandler(value As EventHandler)
                Dim deleCurrent = CType(Me.Events("Aborted"), EventHandler)
                If deleCurrent Is Nothing Then
                    Me.Events.RemoveHandler("Aborted", value)
                    Return
                End If
                Me.Events("Aborted") = CType([Delegate].Remove(deleCurrent, value), EventHandler)
            End RemoveHandler
            RaiseEvent(sender As Object, e As System.EventArgs)
                Dim deleCurrent = CType(Me.Events("Aborted"), EventHandler)
                If deleCurrent IsNot Nothing Then
                    deleCurrent.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>Solleva l'evento <see cref="Ended"/></summary>
        Protected Overridable Sub OnEnded()
            If cEvents IsNot Nothing AndAlso Me.Events("Ended") IsNot Nothing Then
                RaiseEvent Ended(UPDDownloader, System.EventArgs.Empty)
            End If
        End Sub

        ''' <summary>Notifica che un elemento di DownLoad è stato completato</summary>
        Public Custom Event Ended As EventHandler
            AddHandler(value As EventHandler)
                Dim deleCurrent = CType(Me.Events("Ended"), EventHandler)
                If deleCurrent Is Nothing Then
                    Me.Events.AddHandler("Ended", value)
                    Return
                End If
                Me.Events("Ended") = CType([Delegate].Combine(deleCurrent, value), EventHandler)
            End AddHandler
            RemoveHandler(value As EventHandler)
                Dim deleCurrent = CType(Me.Events("Ended"), EventHandler)
                If deleCurrent Is Nothing Then
                    Me.Events.RemoveHandler("Ended", value)
                    Return
                End If
                Me.Events("Ended") = CType([Delegate].Remove(deleCurrent, value), EventHandler)
            End RemoveHandler
            RaiseEvent(sender As Object, e As System.EventArgs)
                Dim deleCurrent = CType(Me.Events("Ended"), EventHandler)
                If deleCurrent IsNot Nothing Then
                    deleCurrent.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

#End Region

#Region "OVERRIDABLES"

        ''' <summary>Controllo ciclico e ripetuto degli aggiornamenti disponibili.</summary>
        ''' <param name="boForceEventDisplay">Forza la visualizzazione probabile di un log o messaggio.</param>
        ''' <returns>True se gli aggiornamenti vanno eseguiti.</returns>
        ''' <remarks>Da vedere accuratamente i due flags che regolano i messaggi dell'utilizzatore: Me.AutoUpdateService e boForceEventDisplay.</remarks>
        Public MustOverride Function CheckUpdates(boForceEventDisplay As Boolean) As Boolean

        ''' <summary>Procede all'download dell'aggiornamento</summary>
        ''' <returns>True se procede</returns>
        Public MustOverride Function StartDownload() As Boolean

        ''' <summary>Applica effettivamente l'update controllando sempre che gli sviluppatori diano il permesso ed avvisano l'utilizzatore e conferma l'avvio</summary>
        ''' <returns>True se procede</returns>
        Public MustOverride Function StartUpdate() As Boolean

#End Region

#Region "PROPERTIES"

        Protected boUpdatesAvailable As Boolean = False
        ''' <summary>Indica se esistono aggiornamenti</summary>        
        ''' <remarks>Può essere cambiato per imporre lo stato</remarks>
        Public Overridable Property UpdatesAvailable As Boolean
            Get
                Return boUpdatesAvailable
            End Get
            Protected Set(value As Boolean)
                If boUpdatesAvailable <> value Then
                    boUpdatesAvailable = value

                    If Events("UpdatesAvailableChanged") IsNot Nothing Then
                        Dim evenArgs As New EventArgs(Of Boolean)(boUpdatesAvailable)
                        RaiseEvent UpdatesAvailableChanged(Me, evenArgs)
                    End If
                End If
            End Set
        End Property

#Region "DOWNLOAD"

        Private cLauncher As clLauncher = Nothing

        ''' <summary>Ottiene un riferimento al Launcher</summary>
        Public ReadOnly Property Launcher As clLauncher
            Get
                If cLauncher Is Nothing Then cLauncher = New clLauncher()
                Return cLauncher
            End Get
        End Property

        ''' <summary>Ottiene la versione dell'autoupdater STABILE</summary>        
        Public Overridable ReadOnly Property AutoUpdaterVersion As String
            Get
                Return AREA
            End Get
        End Property

        Private byState As Enums.enDownloaderState = Enums.enDownloaderState.NeedToPrepare

        ''' <summary>Ottiene lo stato attuale dell'operazione di download</summary>
        Public Overridable Property State As Enums.enDownloaderState
            Get
                Return byState
            End Get
            Protected Set(value As Enums.enDownloaderState)
                If value = byState Then Return

                byState = value
                ' RISALITA DELLO STATUS DAL DOWNLOADER, SE PRESENTE
                If Events("StateChanged") IsNot Nothing Then
                    Dim evenArgs As New EventArgs(Of Enums.enDownloaderState)(byState)
                    RaiseEvent StateChanged(Me, evenArgs)
                End If
            End Set
        End Property

        ''' <summary>Ottiene l'immagine che rappresenta lo stato attuale</summary>
        ''' <param name="iSize">La dimensione dell'immagine (16 per la piccola, altrimenti la grande)</param>
        Default Public Overridable ReadOnly Property StateImage(iSize As Integer) As Image
            Get
                Dim imgResult As Image
                If iSize = 16 Then
                    Select Case State
                        Case Enums.enDownloaderState.Ended
                            imgResult = My.Resources.UpdEndeds16
                        Case Enums.enDownloaderState.EndedWithError
                            imgResult = My.Resources.UpdEndedWithErrors16
                        Case Enums.enDownloaderState.NeedToPrepare, Enums.enDownloaderState.Preparing, Enums.enDownloaderState.WaitingForReconnect, Enums.enDownloaderState.Prepared
                            imgResult = My.Resources.UpdWaitings16
                        Case Enums.enDownloaderState.Pausing
                            imgResult = My.Resources.UpdPauseds16
                        Case Enums.enDownloaderState.Working
                            imgResult = My.Resources.UpdWorkings16
                        Case Else
                            imgResult = My.Resources.UpdZZZs16
                    End Select
                Else
                    Select Case State
                        Case Enums.enDownloaderState.Ended
                            imgResult = My.Resources.globeEndeds32
                        Case Enums.enDownloaderState.EndedWithError
                            imgResult = My.Resources.globeErrors32
                        Case Enums.enDownloaderState.NeedToPrepare, Enums.enDownloaderState.Preparing, Enums.enDownloaderState.WaitingForReconnect, Enums.enDownloaderState.Prepared
                            imgResult = My.Resources.globeWaits32
                        Case Enums.enDownloaderState.Pausing
                            imgResult = My.Resources.globePauseds32
                        Case Enums.enDownloaderState.Working
                            imgResult = My.Resources.globeWorkings32
                        Case Else
                            imgResult = My.Resources.globes32
                    End Select
                End If
                Return imgResult
            End Get
        End Property

        ''' <summary>Ottiene la percentuale di avanzamento del download</summary>
        ''' <value>La percentuale da 0 a 100</value>
        Public Overridable ReadOnly Property Progress As Double
            Get
                Dim dbProgress As Double
                If cUPDDownloader IsNot Nothing Then
                    If cUPDDownloader.FileSize > 0L Then
                        dbProgress = CDbl(cUPDDownloader.Transfered * 100L) / CDbl(cUPDDownloader.FileSize)
                    Else
                        dbProgress = 0
                    End If
                Else
                    dbProgress = 0
                End If
                Return dbProgress
            End Get
        End Property

        ''' <summary>Ottiene la data ora di creazione del download</summary>
        Public Overridable ReadOnly Property CreatedDateTime As Date
            Get
                If cUPDDownloader IsNot Nothing Then
                    Return cUPDDownloader.CreatedDateTime
                End If
                Return Date.MinValue
            End Get
        End Property

        Private dtStartedDateTime As Date = Nothing

        ''' <summary>Ottiene o setta (uso interno) l'ora di partenza della task</summary>
        ''' <value>La data ora del momento in cui è iniziata la task in ora sistema, solo la prima volta</value>
        Public Overridable Property StartedDateTime As Date
            Get
                Return dtStartedDateTime
            End Get
            Protected Set(value As Date)
                dtStartedDateTime = value
            End Set
        End Property

        Private dtEndedDateTime As Date = Nothing

        ''' <summary>Ottiene o setta (uso interno) l'ora di fine della task</summary>
        ''' <value>La data ora del momento in cui è terminata la task in ora sistema</value>
        Public Overridable Property EndedDateTime As Date
            Get
                If dtEndedDateTime <> Nothing Then
                    Return dtEndedDateTime
                End If
                Return Now
            End Get
            Set(value As Date)
                dtEndedDateTime = value
            End Set
        End Property

        ''' <summary>Ottiene la taglia del pacchetto</summary>
        ''' <value>Il peso in Byte del file contenente gli aggiornamenti</value>
        Public Overridable ReadOnly Property FileSize As Long
            Get
                If cUPDDownloader IsNot Nothing Then
                    Return cUPDDownloader.FileSize
                End If
                Return 0
            End Get
        End Property

        ' Back and Forth tra Downloader Specific e Generic
        ''' <summary>Ottiene o setta (uso interno) l'ultimo errore se presente</summary>
        Public Overridable Property LastError As Exception
            Get
                If cUPDDownloader IsNot Nothing Then
                    Return cUPDDownloader.LastError
                End If
                Return Nothing
            End Get
            Protected Friend Set(value As Exception)
                If cUPDDownloader IsNot Nothing Then cUPDDownloader.LastError = value
            End Set
        End Property

        ''' <summary>Ottiene il tempo approssimativo per terminare il download</summary>
        ''' <value>L'orario approssimativo, in ore:minuti:secondi</value>
        Public Overridable ReadOnly Property Left As TimeSpan
            Get
                Dim tmSpan As TimeSpan
                If cUPDDownloader IsNot Nothing Then
                    tmSpan = cUPDDownloader.Left
                End If
                Return tmSpan
            End Get
        End Property

        ''' <summary>Ottiene il tempo di lavoro fino a questo momento</summary>
        ''' <value>Il tempo trascorso, in ore:minuti:secondi</value>
        Public Overridable ReadOnly Property Elapsed As TimeSpan
            Get
                Return EndedDateTime.Subtract(StartedDateTime)
            End Get
        End Property

        ''' <summary>Ottiene il path del file locale associato</summary>
        ''' <value>Il nome del file di Patchdown locale</value>
        Public Overridable ReadOnly Property LocalFile As String
            Get
                If cUPDDownloader IsNot Nothing Then
                    Return cUPDDownloader.LocalFile
                End If
                Return My.Settings.UpdatePatchFile
            End Get
        End Property

        Private sDefaultLocalFolder As String = String.Empty

        ''' <summary>Predispone o ottiene (Venire settato come Environment.SpecialFolder.CommonApplicationData dovrebbe essere ok)</summary>        
        Public Overridable Property DefaultLocalFolder As String
            Get
                If Not String.IsNullOrEmpty(sDefaultLocalFolder) Then Return sDefaultLocalFolder
                Return My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData
            End Get
            Set(ByVal value As String)
                sDefaultLocalFolder = value
            End Set
        End Property

        ''' <summary>Ottiene il file locale standardizzato</summary>
        ''' <remarks>Il file standard prevede un nome pubblico per tutti i prodotti simili (e.g. <b>Update-S0x86.exe</b>).</remarks>
        Public Overridable ReadOnly Property DefaultLocalFile As String
            Get
                Dim sDefaultLocalFile As String = String.Empty
                Dim sFileName As String = String.Empty

                If Not String.IsNullOrEmpty(Me.URL) Then
                    Dim sURL As String = Me.URL.ToUpperInvariant()

                    If sURL.EndsWith(String.Concat(".", UPDATE_TYPE_UPDATER)) Then
                        sFileName = "." & UPDATE_TYPE_UPDATER.ToLowerInvariant()
                    ElseIf sURL.EndsWith(String.Concat(".", UPDATE_TYPE_PATCHER)) Then
                        sFileName = "." & UPDATE_TYPE_PATCHER.ToLowerInvariant()
                    End If

                    If Not String.IsNullOrEmpty(sFileName) Then sDefaultLocalFile = IO.Path.Combine(DefaultLocalFolder, "Update-" & BaseApp.Current.ProductInternalCode & "x86" & sFileName)
                End If

                Return sDefaultLocalFile
            End Get
        End Property

        ''' <summary>Ottiene la velocità in byte al secondo</summary>
        ''' <value>La velocità in byte/secondo</value>
        Public Overridable ReadOnly Property Rate As Double
            Get
                If cUPDDownloader IsNot Nothing Then
                    Return cUPDDownloader.Rate
                End If
                Return 0
            End Get
        End Property

        ''' <summary>Ottiene un messaggio indicante lo stato dell'operazione di download per una o più risorse</summary>
        ''' <value>Un messaggio che indica lo stato corrente corrente, indicando anche eventuali exceptiopn, sollevate</value>
        Public Overridable ReadOnly Property StatusMessage As String
            Get
                If cUPDDownloader IsNot Nothing Then
                    Return cUPDDownloader.StatusMessage
                End If
                Return String.Empty
            End Get
        End Property

        ''' <summary>Ottiene il peso attuale transito effettuato fino ad ora durante questa operazione</summary>
        ''' <value>Il quantitativo di byte già transitati</value>
        Public Overridable ReadOnly Property Transfered As Long
            Get
                If cUPDDownloader IsNot Nothing Then
                    Return cUPDDownloader.Transfered
                End If
                Return 0
            End Get
        End Property

        Private sURL As String = String.Empty

        ''' <summary>Ottiene o setta (uso interno) l'URL del download</summary>
        ''' <value>La stringa dell'indirizzo effettivo</value>
        Public Overridable Property URL As String
            Get
                Return sURL
            End Get
            Protected Set(value As String)
                sURL = value
            End Set
        End Property

        Private cUPDDownloader As Downloader = Nothing

        ''' <summary>Questo Downloader</summary>
        ''' <remarks>Valore di default supportato da Downloads</remarks>
        Protected Overridable Property UPDDownloader As Downloader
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

#End Region

#End Region

#Region "OVERLOADS"

        ''' <summary>Controllo ciclico e ripetuto degli aggiornamenti disponibili.</summary>
        ''' <returns>True se gli aggiornamenti vanno eseguiti.</returns>
        Public Overridable Function CheckUpdates() As Boolean
            Return CheckUpdates(False)
        End Function

        ''' <summary>Manda in pausa il download ricevendo il form chiamante (aggiornamenti) se valorizzata</summary>
        Public Overridable Overloads Sub PauseDownload()
            PauseDownload(False, Nothing)
        End Sub

        ''' <summary>Manda in pausa il download ricevendo il form chiamante (aggiornamenti) se valorizzata</summary>
        ''' <param name="boNonInsistere">Se TRUE forza la chiusura forzata (perchè &egrave; in chiusura dell'app)</param>
        Public Overridable Overloads Sub PauseDownload(boNonInsistere As Boolean)
            PauseDownload(boNonInsistere, Nothing)
        End Sub

        ''' <summary>Manda in pausa il download ricevendo il form chiamante (aggiornamenti) se valorizzata</summary>
        ''' <param name="boNonInsistere">Se TRUE forza la chiusura forzata (perchè &egrave; in chiusura dell'app)</param>
        ''' <param name="frm">Riceve il form della dialog che ha chiamato il metodo (se nulla, la dialog di default)</param>
        Public Overridable Overloads Sub PauseDownload(boNonInsistere As Boolean, frm As Form)
            Try

                Persister.PauseSaving = False ' Si forza lo scodamento

                ' Si va in pause forzando lo scodamento (nel caso bastardo di pause forza, fa casino), ma , essendo il messaggio di scodamento, non lo si cura
                If Not boNonInsistere Then
                    Persister.PauseSaving = False
                End If

                ' Tutti i downloader stanno in uno stato di elaborazione
                If UPDDownloader IsNot Nothing Then
                    If Not boNonInsistere Then
                        If frm IsNot Nothing Then
                            BaseApp.Current.ThreadSafeCalls.InvokeSafeMethod2(True, frm, UPDDownloader, "Pause", Nothing)
                        Else
                            UPDDownloader.Pause()
                        End If
                    Else
                        UPDDownloader.Pause()
                    End If
                End If

            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>Avvia con privilegi elevati il file di aggiornamento (Setup) o di patch predisposto per l'installazione.</summary>
        ''' <param name="sFileName">Il file di aggiornamento o di patch da avviare.</param>
        ''' <returns>True se riuscito.</returns>
        ''' <remarks>Il concetto di ApplyPatch per lo specifico caso è di chiamare un Launcher esterno, ad esempio un setup!</remarks>
        Public Overridable Function ApplyPatch(sFileName As String) As Boolean
            Dim boResult As Boolean = False

            Try
                Dim siInfo As New ProcessStartInfo(sFileName) With {
                    .UseShellExecute = True,
                    .Verb = "runas",
                    .ErrorDialog = True
                }

                If Process.Start(siInfo) IsNot Nothing Then boResult = True
            Catch ex As Exception
                boResult = False

                ' RICEVO UN MESSAGGIO DI IMPOSSIBILITA' DI LANCIARE LA PATCH
                BaseApp.Current.EventMan.Generate(312, ex, sFileName)
            Finally
                ' Si ri-aprono le cartelle che possono risultare interessanti all'utilizzatore, come Downloads o simile
                BaseApp.OpenURL(Me.DefaultLocalFolder)
            End Try

            Return boResult
        End Function

        ''' <summary>Cancella i file di patch presenti</summary>
        ''' <returns>Esito dell'operazione</returns>
        ''' <remarks>Elimina la download list ed i files presenti nella sottocartella di Downloads</remarks>
        Public Overridable Function DeletePatch() As enMsgBoxResult
            Dim eReply = enMsgBoxResult.Cancel

            If BaseApp.Current.EventMan.Generate(304) Then eReply = BaseApp.Current.EventMan.Display

            If eReply = enMsgBoxResult.Yes Or eReply = enMsgBoxResult.Ok Then
                Dim lisFilesToDelete = If(Not String.IsNullOrEmpty(LocalFile), New List(Of String) From {LocalFile}, Nothing)
                Dim iCount = 0

                My.Settings.UpdateLastCheck = Nothing

                Try
                    ' Si evita il messaggio di override del file già presente
                    Persister.PauseSaving = False

                    ' Cancellazione Downloads presenti
                    Dim lisOlderDownloads As List(Of Downloader) = Nothing

                    For Each dw In DownloadManager.Instance.Downloads
                        If String.IsNullOrEmpty(dw.TaskDescription) OrElse dw.TaskDescription.ToLowerInvariant().Contains(AREA.ToLowerInvariant()) Then
                            If lisOlderDownloads Is Nothing Then
                                lisOlderDownloads = New List(Of Downloader) From {dw}
                            Else
                                lisOlderDownloads.Add(dw)
                            End If
                        End If
                    Next

                    If lisOlderDownloads IsNot Nothing AndAlso lisOlderDownloads.Count > 0 Then
                        For Each Downloade In lisOlderDownloads
                            If Not String.IsNullOrEmpty(Downloade.LocalFile) Then
                                If lisFilesToDelete Is Nothing Then
                                    lisFilesToDelete = New List(Of String) From {Downloade.LocalFile}
                                Else
                                    lisFilesToDelete.Add(Downloade.LocalFile)
                                End If
                            End If
                            DownloadManager.Instance.RemoveDownload(Downloade)
                            iCount += 1
                        Next
                    End If

                Catch ex As Exception

                End Try

                Dim boDeleteFailed = False
                Try
                    If lisFilesToDelete IsNot Nothing AndAlso lisFilesToDelete.Count > 0 Then
                        For Each sFile In lisFilesToDelete
                            Try
                                If IO.File.Exists(sFile) Then
                                    IO.File.Delete(sFile)
                                    iCount += 1
                                End If
                            Catch exFile As Exception
                                boDeleteFailed = True
                                BaseApp.Current.GlobalLogger.AppendFormatLine(AREA, enGlobalLoggerSeverity.Warning, BaseApp.GetString("Impossibile eliminare {0}, errore: {1}"), sFile, exFile.Message)
                            End Try
                        Next
                    End If

                Catch ex As Exception

                End Try

                If iCount > 0 AndAlso Not boDeleteFailed Then
                    ' Descritto in BUG E MILESTONES 065
                    UpdatesAvailable = False

                    If BaseApp.Current.EventMan.Generate(305) Then
                        Dim eRes = BaseApp.Current.EventMan.Display
                    End If
                Else
                    If BaseApp.Current.EventMan.Generate(306) Then
                        eReply = enMsgBoxResult.None
                    End If
                End If

            End If

            Return eReply
        End Function

        ''' <summary>Chiede se il updownloader è in pausa se riavviarlo, meglio inviare sulla dialog sempre in riferimento il form principale al posto di Nothing</summary>
        ''' <returns>La scelta utente</returns>
        <Obsolete("Preferire il metodo asincrono AskResumeDownloadAsync")>
        Public Overridable Function AskResumeDownload() As Boolean
            Dim boResult As Boolean = proAskResumeDownload()
            If boResult Then boResult = BaseApp.Current.EventMan.Display(deleUserAction) = enMsgBoxResult.Yes
            Return boResult
        End Function

        ''' <summary>Chiede se mandare in pausa l'updownloader se riavviarlo, meglio inviare sulla dialog sempre in riferimento il form principale al posto di Nothing</summary>
        ''' <returns>La scelta utente</returns>
        <Obsolete("Preferire il metodo asincrono AskPauseDownloadAsync")>
        Public Overridable Function AskPauseDownload() As Boolean
            Dim boResult As Boolean = proAskPauseDownload()
            If boResult Then boResult = BaseApp.Current.EventMan.Display(deleUserAction) = enMsgBoxResult.Ok
            Return boResult
        End Function

        ''' <summary>Chiede se effettuare il file di patch oppure no</summary>
        ''' <param name="sFileName">Il file di aggiornamento (Setup) o di patch (ZIP) da applicare.</param>
        ''' <returns>TRUE se tutto OK deve fare il patch, FALSE se non permette il patch all'utilizzatore</returns>
        <Obsolete("Preferire il metodo asincrono AskApplyPatchAsync")>
        Public Overridable Overloads Function AskApplyPatch(sFileName As String) As Boolean
            Dim boResult As Boolean = proAskApplyPatch(sFileName)
            If boResult Then boResult = BaseApp.Current.EventMan.Display(deleUserAction) = enMsgBoxResult.Ok
            Return boResult
        End Function

        ''' <summary>Chiede se effettuare il file di patch se presente (compresso in un ZIP o EXE sicuro) oppure no</summary>
        ''' <returns>TRUE se tutto OK deve fare il patch, FALSE se non permette il patch all'utilizzatore</returns>
        <Obsolete("Preferire il metodo asincrono AskApplyPatchAsync")>
        Public Overridable Overloads Function AskApplyPatch() As Boolean
            Return AskApplyPatch(LocalFile)
        End Function

        ''' <summary>Chiede in modo asincrono se il updownloader è in pausa se riavviarlo</summary>
        ''' <returns>La scelta utente, None se non è stata chiesta</returns>
        Public Overridable Async Function AskResumeDownloadAsync() As Task(Of enMsgBoxResult)
            Dim eResult As enMsgBoxResult = enMsgBoxResult.None
            If proAskResumeDownload() Then eResult = Await BaseApp.Current.EventMan.DisplayAsync(deleUserAction)
            Return eResult
        End Function

        ''' <summary>Chiede in modo asincrono se mandare in pausa l'updownloader</summary>
        ''' <returns>La scelta utente, None se non è stata chiesta</returns>
        Public Overridable Async Function AskPauseDownloadAsync() As Task(Of enMsgBoxResult)
            Dim eResult As enMsgBoxResult = enMsgBoxResult.None
            If proAskPauseDownload() Then eResult = Await BaseApp.Current.EventMan.DisplayAsync(deleUserAction)
            Return eResult
        End Function

        ''' <summary>Chiede in modo asincrono se effettuare il file di patch oppure no</summary>
        ''' <param name="sFileName">Il file di aggiornamento (Setup) o di patch (ZIP) da applicare.</param>
        ''' <returns>La scelta utente, None se non è stata chiesta</returns>
        Public Overridable Async Function AskApplyPatchAsync(sFileName As String) As Task(Of enMsgBoxResult)
            Dim eResult As enMsgBoxResult = enMsgBoxResult.None
            If proAskApplyPatch(sFileName) Then eResult = Await BaseApp.Current.EventMan.DisplayAsync(deleUserAction)
            Return eResult
        End Function

        ''' <summary>Chiede in modo asincrono se effettuare il file di patch se presente oppure no</summary>
        ''' <returns>La scelta utente, None se non è stata chiesta</returns>
        Public Overridable Function AskApplyPatchAsync() As Task(Of enMsgBoxResult)
            Return AskApplyPatchAsync(LocalFile)
        End Function
#End Region

#Region "SINCRONIZZAZIONI ESTERNE"

#Region "UNSAFE ONES"

        ''' <summary>Si iscrive ad un Observer</summary>
        ''' <param name="listener">Il Listener chiedente la sottoscrizione</param>
        Public Overridable Function Subscribe(listener As IAutoUpdaterBaseListener) As Boolean
            If listener Is Nothing Then Throw New ArgumentNullException("listener")

            ' Non ripete la procedura di subscribe ma soprattutto non setta più valori nelle SharedInstance per la gestione dei vari form e non li gestisce più
            If Listeners.Contains(listener) Then Return True

            Dim intListenercount As Integer = 0
            Dim deleCurrent = listener.UpdatesStateChangedEventDelegate
            If deleCurrent IsNot Nothing Then
                RemoveHandler StateChanged, deleCurrent
                AddHandler StateChanged, deleCurrent
                intListenercount += 1
            End If
            Dim deleCurrentUpdt = listener.UpdatesAvailableChangedDelegate
            If deleCurrentUpdt IsNot Nothing Then
                RemoveHandler UpdatesAvailableChanged, deleCurrentUpdt
                AddHandler UpdatesAvailableChanged, deleCurrentUpdt
                intListenercount += 1

                ' SE con il subscribe si diventa subito Available, si genera l'impulso se non valorizzato perchè non existe l'update
                If Me.UpdatesAvailable Then
                    Dim evArgs = New EventArgs(Of Boolean)(Me.UpdatesAvailable)
                    deleCurrentUpdt(Me, evArgs)
                End If
            End If

            If intListenercount > 0 Then Listeners.Add(listener)

            Return True
        End Function

        ''' <summary>Si dis-sottoscrive da un Observer</summary>
        ''' <param name="listener">Il Listener richiedente la sottoscrizione</param>
        Public Overridable Function UnSubscribe(listener As IAutoUpdaterBaseListener) As Boolean
            Dim boResult = False

            If listener IsNot Nothing AndAlso Listeners.Contains(listener) Then

                Dim deleCurrent = listener.UpdatesStateChangedEventDelegate
                If deleCurrent IsNot Nothing Then RemoveHandler StateChanged, deleCurrent

                Dim deleCurrentUpdt = listener.UpdatesAvailableChangedDelegate
                If deleCurrentUpdt IsNot Nothing Then RemoveHandler UpdatesAvailableChanged, deleCurrentUpdt

                Listeners.Remove(listener)
                boResult = True

            End If

            Return boResult
        End Function

#End Region

#Region "SAFE METHODS - DO NOT OVERRIDE"

        Protected Overridable ReadOnly Property Persister As PersistedDownLoadListExtension
            Get
                If cPersister Is Nothing Then
                    cPersister = CType(BaseApp.Current.GetExtensionByType(GetType(PersistedDownLoadListExtension)), PersistedDownLoadListExtension)
                End If
                Return cPersister
            End Get
        End Property
        Private cPersister As PersistedDownLoadListExtension = Nothing

        Protected Overridable ReadOnly Property Listeners As IList(Of IAutoUpdaterBaseListener)
            Get
                If lisListeners Is Nothing Then
                    lisListeners = New List(Of IAutoUpdaterBaseListener)(10)
                End If
                Return lisListeners
            End Get
        End Property
        Private lisListeners As IList(Of IAutoUpdaterBaseListener) = Nothing

#End Region

#Region "SUPPORTING METHODS"

        Protected Overridable Function proAskResumeDownload() As Boolean
            Return BaseApp.Current.EventMan.Generate(303)
        End Function

        Protected Overridable Function proAskPauseDownload() As Boolean
            If cUPDDownloader IsNot Nothing Then
                If cUPDDownloader.RemoteFileInfo IsNot Nothing AndAlso cUPDDownloader.RemoteFileInfo.AcceptRanges Then
                    Return BaseApp.Current.EventMan.Generate(307)
                Else
                    Return BaseApp.Current.EventMan.Generate(327)
                End If
            Else
                Return False
            End If

        End Function

        Protected Overridable Function proAskApplyPatch(sFileName As String) As Boolean
            Dim boResult As Boolean = False
            Dim sDetails As String = String.Empty
            Dim intLogIDEntry As Integer = 321

            Try
                ' Si controlla se il file è verificato, non basta la taglia ma bisogna controllare se è indicato anche il produttore
                If Not String.IsNullOrEmpty(sFileName) AndAlso IO.File.Exists(sFileName) AndAlso sFileName.ToUpperInvariant().EndsWith(String.Concat(".", UPDATE_TYPE_UPDATER)) Then
                    Dim cert = System.Security.Cryptography.X509Certificates.X509Certificate.CreateFromSignedFile(sFileName)

                    ' Il certificato del firmatario deve avere una catena valida per la firma del codice
                    Using cert2 As New System.Security.Cryptography.X509Certificates.X509Certificate2(cert), chain As New System.Security.Cryptography.X509Certificates.X509Chain()
                        chain.ChainPolicy.ApplicationPolicy.Add(New System.Security.Cryptography.Oid("1.3.6.1.5.5.7.3.3"))

                        ' Tramite il nome pubblicatore di questo file si verifica se è l'aggiornamento corretto; la firma deve anche valere per il file così com'è (non alterato dopo la firma)
                        If chain.Build(cert2) AndAlso cert2.Subject.Contains("Jallavik") AndAlso proIsSignatureValid(sFileName) Then intLogIDEntry = 301
                    End Using
                Else
                    intLogIDEntry = 322
                    sDetails = BaseApp.GetString("File non trovato")
                End If
            Catch ex As Exception
                intLogIDEntry = 321
            Finally
                If String.IsNullOrEmpty(sDetails) Then
                    boResult = BaseApp.Current.EventMan.Generate(intLogIDEntry)
                Else
                    boResult = BaseApp.Current.EventMan.Generate(intLogIDEntry, sDetails)
                End If
            End Try

            Return boResult
        End Function

        ''' <summary>Verifica Authenticode (WinVerifyTrust) del file: la firma è valida e il contenuto del file è quello firmato</summary>
        ''' <param name="sFileName">Il file firmato da verificare.</param>
        ''' <returns>True se la firma è valida per il file così com'è.</returns>
        Private Shared Function proIsSignatureValid(sFileName As String) As Boolean
            Dim fileInfo As New WINTRUST_FILE_INFO With {.cbStruct = Marshal.SizeOf(GetType(WINTRUST_FILE_INFO)), .pcwszFilePath = sFileName}
            Dim pFile As IntPtr = Marshal.AllocHGlobal(fileInfo.cbStruct)
            Marshal.StructureToPtr(fileInfo, pFile, False)
            Try
                ' WTD_UI_NONE = 2, WTD_REVOKE_NONE = 0 (la revoca la controlla già la catena), WTD_CHOICE_FILE = 1
                Dim trustData As New WINTRUST_DATA With {.cbStruct = Marshal.SizeOf(GetType(WINTRUST_DATA)), .dwUIChoice = 2, .fdwRevocationChecks = 0, .dwUnionChoice = 1, .pFile = pFile}
                Return WinVerifyTrust(New IntPtr(-1), WINTRUST_ACTION_GENERIC_VERIFY_V2, trustData) = 0
            Finally
                Marshal.DestroyStructure(pFile, GetType(WINTRUST_FILE_INFO))
                Marshal.FreeHGlobal(pFile)
            End Try
        End Function

        Private Shared ReadOnly WINTRUST_ACTION_GENERIC_VERIFY_V2 As New Guid("00AAC56B-CD44-11d0-8CC2-00C04FC295EE")

        <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)>
        Private Structure WINTRUST_FILE_INFO
            Public cbStruct As Integer
            Public pcwszFilePath As String
            Public hFile As IntPtr
            Public pgKnownSubject As IntPtr
        End Structure

        <StructLayout(LayoutKind.Sequential)>
        Private Structure WINTRUST_DATA
            Public cbStruct As Integer
            Public pPolicyCallbackData As IntPtr
            Public pSIPClientData As IntPtr
            Public dwUIChoice As Integer
            Public fdwRevocationChecks As Integer
            Public dwUnionChoice As Integer
            Public pFile As IntPtr
            Public dwStateAction As Integer
            Public hWVTStateData As IntPtr
            Public pwszURLReference As IntPtr
            Public dwProvFlags As Integer
            Public dwUIContext As Integer
        End Structure

        <DllImport("wintrust.dll", ExactSpelling:=True)>
        Private Shared Function WinVerifyTrust(hwnd As IntPtr, ByRef pgActionID As Guid, ByRef pWVTData As WINTRUST_DATA) As Integer
        End Function

        Protected Overridable Function proLauncherLaunch() As Boolean
            Dim boResult = True
            If Not Me.Launcher.IsLaunched Then
                If Me.Launcher.LauncherLaunch Then
                    ' Non crea subito il record di esecuzione che per ora fa da Fence nel Controllore di Client
                    Thread.Sleep(1000)
                Else
                    boResult = False
                End If
            End If

            Return boResult
        End Function

#End Region

#End Region

#Region "UPDOWNLOADER AREA"

#Region "Updater"

        ''' <summary>Ha cambiato il suo stato</summary>        
        Private Sub UPDDownloader_StateChanged(sender As Object, e As EventArgs)
            If UPDDownloader Is Nothing Then Return

            Me.State = cUPDDownloader.State

            If Me.State = Enums.enDownloaderState.Ended Then
                Me.EndedDateTime = Now()
                OnEnded()
            ElseIf Me.State = Enums.enDownloaderState.Working Then
                OnStarted()
            ElseIf Me.State = Enums.enDownloaderState.Paused Then
                OnPaused()
            ElseIf Me.State = Enums.enDownloaderState.EndedWithError Then ' Stati di Error rimasti fuori
                Me.EndedDateTime = Now()
                OnAborted()
            End If
        End Sub

        ''' <summary>Riavvia il Segmento dall'inizio</summary>        
        Private Sub UPDDownloader_RestartingSegment(sender As Object, e As SegmentEventArgs)
            BaseApp.Current.GlobalLogger.AppendFormatLine(AREA, enGlobalLoggerSeverity.Info, BaseApp.GetString("Segmento {0} riavviato su {1}"), CStr(e.Segment.Index), e.Downloader.ResourceLocation.URL)
        End Sub

        ''' <summary>Segmento fallito</summary>        
        Private Sub UPDDownloader_SegmentFailed(sender As Object, e As SegmentEventArgs)
            BaseApp.Current.GlobalLogger.AppendFormatLine(AREA, enGlobalLoggerSeverity.Warning, BaseApp.GetString("Segmento {0} fallito su {1}, errore: {2}"), CStr(e.Segment.Index), e.Downloader.ResourceLocation.URL, e.Segment.LastError.Message)
        End Sub

        ''' <summary>Avvia un Segmento</summary>        
        Private Sub UPDDownloader_SegmentStarted(sender As Object, e As SegmentEventArgs)
            BaseApp.Current.GlobalLogger.AppendFormatLine(AREA, enGlobalLoggerSeverity.Info, BaseApp.GetString("Avviato segmento su {0}, posizione di inizio: {1}; posizione di fine: {2}; dimensione: {3}"), e.Downloader.ResourceLocation.URL, ByteFormatter.ToString(e.Segment.InitialStartPosition),
                                                          ByteFormatter.ToString(e.Segment.EndPosition),
                                                          ByteFormatter.ToString(e.Segment.TotalToTransfer))

        End Sub

        ''' <summary>Un segmento ha iniziato la propria attività in Download</summary>        
        Private Sub UPDDownloader_SegmentStarting(sender As Object, e As SegmentEventArgs)
            BaseApp.Current.GlobalLogger.AppendFormatLine(AREA, enGlobalLoggerSeverity.Info, BaseApp.GetString("Avvio segmento su {0}, posizione di inizio: {1}; posizione di fine: {2}; dimensione: {3}"), e.Downloader.ResourceLocation.URL, ByteFormatter.ToString(e.Segment.InitialStartPosition),
                                                          ByteFormatter.ToString(e.Segment.EndPosition),
                                                          ByteFormatter.ToString(e.Segment.TotalToTransfer))
        End Sub

        ''' <summary>Segmento di Download fermato</summary>        
        Private Sub UPDDownloader_SegmentStopped(sender As Object, e As SegmentEventArgs)
            BaseApp.Current.GlobalLogger.AppendFormatLine(AREA, enGlobalLoggerSeverity.Info, BaseApp.GetString("Segmento {0} terminato su {1}"), CStr(e.Segment.Index), e.Downloader.ResourceLocation.URL)
        End Sub

#End Region

#End Region

#Region "CTOR"

        Protected Sub New()
            BaseApp.Current.GlobalLogger.Subscribe(Me)
        End Sub

#End Region

#Region "PRODUCT DUMPER"

        ''' <summary>Ottiene il Delegate che Clear() la stringa DumpContent</summary>
        ReadOnly Property LogClearedDelegate As EventHandler(Of EventArgs(Of String)) Implements IGlobalLoggerExtendedListener.LogClearedDelegate
            Get
                Return deleLogClearedDelegate
            End Get
        End Property
        Private deleLogClearedDelegate As New EventHandler(Of EventArgs(Of String))(Sub(sender, e)
                                                                                        DumpContent = String.Empty
                                                                                    End Sub)

        ''' <summary>Ottiene la grandezza minima di interesse del log</summary>
        Public ReadOnly Property MinimalSeverity As enGlobalLoggerSeverity Implements IGlobalLoggerExtendedListener.MinimalSeverity
            Get
                Return BaseApp.Current.GlobalLogger.MinimalSeverity
            End Get
        End Property

        ''' <summary>Il nome da indicare come fonte del log (es.: installazione del prodotto)</summary>
        ReadOnly Property TargetArea As String Implements IGlobalLoggerExtendedListener.TargetArea
            Get
                Return AREA
            End Get
        End Property

        ''' <summary>Ottiene il Delegate che accoda ogni log ricevuto a DumpContent</summary>
        ReadOnly Property LogEventTriggeredDelegate As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs) Implements IGlobalLoggerExtendedListener.LogEventTriggeredDelegate
            Get
                Return deleLogEventTriggeredDelegate
            End Get
        End Property
        Private deleLogEventTriggeredDelegate As New ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs)(Sub(sender, e)
                                                                                                                        DumpContent = String.Format("{0}{1:yyyy-MM-dd HH:mm:ss} - {2}", DumpContent, e.TimeStamp, e.Text)
                                                                                                                    End Sub)

        ''' <summary>Ottiene il titolo per il Log costruendolo al formato di default.</summary>
        ReadOnly Property DumpTitle As String Implements IGlobalLoggerDumper.DumpTitle
            Get
                Return $"{TargetArea} - {MinimalSeverity}"
            End Get
        End Property

        ''' <summary>Ottiene il contenuto raccolto del Dumping</summary>
        Public Property DumpContent As String Implements IGlobalLoggerDumper.DumpContent
            Get
                Return sDumpContent
            End Get
            Protected Set(value As String)
                sDumpContent = value
            End Set
        End Property
        Private sDumpContent As String = String.Empty

#End Region

#Region "IDisposable Support"

        Private disposedValue As Boolean ' Per rilevare chiamate ridondanti

        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
            Try
                If Not Me.disposedValue Then
                    If disposing Then
                        ' Sgancia gli handler dal downloader corrente
                        Me.UPDDownloader = Nothing

                        ' Desottoscrive abbonamenti al servizio
                        If lisListeners IsNot Nothing AndAlso lisListeners.Count > 0 Then

                            ' Desottoscrive abbonamenti al servizio
                            For Each oblSubcribed In New List(Of IAutoUpdaterBaseListener)(lisListeners)
                                Me.UnSubscribe(oblSubcribed)
                            Next

                            lisListeners.Clear()
                            lisListeners = Nothing

                        End If

                        If Not BaseApp.Current.GlobalLogger Is Nothing Then BaseApp.Current.GlobalLogger.UnSubscribe(Me)
                        deleLogClearedDelegate = Nothing ' Pulizia Hooker
                        deleLogEventTriggeredDelegate = Nothing
                    End If
                End If

            Catch ex As Exception

            Finally
                Me.disposedValue = True
            End Try
        End Sub

        ' Questo codice è aggiunto da Visual Basic per implementare in modo corretto il modello Disposable.
        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

#End Region

    End Class

End Namespace
