#Region "Importazioni"

Imports System.ComponentModel
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.DockingSuite.Docking
Imports Jallavik.Framework.Convert
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log

#End Region

#Region "frmHomeSearch (Class)"

Public Class frmHomeSearch

#Region "Dichiarazioni"

#Region "Delegate"

    Private Delegate Sub RefreshNodeDelegate(ByVal sNodeName As String)

#End Region

#Region "Variabili private"

    'Componente che esegue l'html della Home Page
    Private htmGen As absHomeGenerator

    'Componente su cui effettuo le ricerche (dei documenti nella documentazione)
    Private cEngine As absSearchEngine

    'Delegate usato per aggiornare il controllo WebBrowser con il contenuto del nodo della Home Page.
    Private delRefreshNode As RefreshNodeDelegate

    'Mantiene l'ultimo testo dello status nel controllo WebBrowser
    Private sLastStatusText As String

#End Region

#Region "Variabili Protette"

    'Mantiene il titolo della Home Page
    Private sPageTitle As String

#End Region

#Region "Proprietà pubbliche"

    Public ReadOnly Property SearchedText() As String
        Get
            Return cEngine.SearchedText
        End Get
    End Property

    Public Property PageTitle() As String
        Get
            ' The document title is cached once it is non-empty. While it stays empty, it is
            ' re-read on every access.
            If String.IsNullOrEmpty(sPageTitle) Then
                sPageTitle = webHome.DocumentTitle()
            End If
            Return sPageTitle
        End Get
        Protected Set(ByVal value As String)
            sPageTitle = value
        End Set
    End Property

#End Region

#End Region

#Region "Routine"

    Private Sub frmHomeSearch_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only a state strictly between 0 and 253 counts as a search still active. Only then is
        ' the user asked, and the engine told to abort if the close goes ahead. If Generate
        ' returns False, no prompt is shown and the close proceeds.
        If (cEngine.RunningState > enSearchEngineRunningState.None) AndAlso (cEngine.RunningState < enSearchEngineRunningState.Ended) Then
            If BaseApp.Current.EventMan.Generate(207) AndAlso (BaseApp.Current.EventMan.Display() <> enMsgBoxResult.yes) Then
                e.Cancel = True
            End If
            If Not e.Cancel Then
                cEngine.RunningState = enSearchEngineRunningState.Aborting
            End If
        End If
        ' Handlers are detached only when the close really happens. A cancelled close leaves the
        ' form still receiving engine and generator events.
        If Not e.Cancel Then
            RemoveHandler cEngine.RunningStateChanged, AddressOf cEngine_RunningStateChanged
            RemoveHandler htmGen.eAbortBackgroundThread, AddressOf htmGen_eAbortBackgroundThread
            RemoveHandler htmGen.eOpenForm, AddressOf htmGen_eOpenForm
            RemoveHandler htmGen.eOpenTreeNode, AddressOf htmGen_eOpenTreeNode
            RemoveHandler htmGen.eRefresh, AddressOf htmGen_eRefresh
            RemoveHandler htmGen.eRefreshNode, AddressOf htmGen_eRefreshNode
        End If
    End Sub

    Private Sub frmHome_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Internet Explorer 5 and earlier get the classic generator.
        If BaseApp.Current.EventMan.IEVersion.Major <= 5 Then
            htmGen = New clHomeGeneratorClassic
        Else
            htmGen = New clHomeGenerator
        End If
        AddHandler htmGen.eAbortBackgroundThread, AddressOf htmGen_eAbortBackgroundThread
        AddHandler htmGen.eOpenForm, AddressOf htmGen_eOpenForm
        AddHandler htmGen.eOpenTreeNode, AddressOf htmGen_eOpenTreeNode
        AddHandler htmGen.eRefresh, AddressOf htmGen_eRefresh
        AddHandler htmGen.eRefreshNode, AddressOf htmGen_eRefreshNode
        ' If Init fails, the form only shows the generator's static text. No page is navigated, no
        ' timer is started and no search thread is started.
        If htmGen.Init(cEngine) Then
            webHome.AllowWebBrowserDrop = False
            webHome.IsWebBrowserContextMenuEnabled = False
            webHome.WebBrowserShortcutsEnabled = False
            webHome.AllowNavigation = True
            ' Script in the generated page calls into htmGen through this object.
            webHome.ObjectForScripting() = htmGen
            webHome.ScriptErrorsSuppressed = True
            webHome.Navigate(htmGen.TempFile)
            If My.Settings.SearchTimerRefresh Then
                AddHandler timRefresh.Tick, AddressOf timRefresh_Tick
                timRefresh.Enabled = My.Settings.SearchTimerRefresh
            Else
                RemoveHandler timRefresh.Tick, AddressOf timRefresh_Tick
                timRefresh.Enabled = False
            End If
            Dim Thr As Threading.Thread = priCreateNewBackgroundSearchThread()
            If Thr IsNot Nothing Then
                Thr.Start()
            End If
        Else
            webHome.DocumentText = htmGen.DocumentText
        End If
    End Sub

    Private Sub tbrHomeSettings_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles tbrHomeSettings.Click, mnuStrumentiHomeSettings.Click
        Using Frm As New frmProxySettings
            Frm.ShowDialog(Me)
        End Using
    End Sub

    Private Sub webHome_Navigating(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles webHome.Navigating
        ' Only file URLs load inside the control. Any other URL is cancelled here and offered to
        ' htmGen first. If htmGen does not handle it, the URL opens in a new window.
        If Not e.Url.IsFile Then
            'qui vuoi aprire una pagina internet
            e.Cancel = True
            If Not htmGen.Navigate(e.Url) Then
                webHome.Navigate(e.Url, True)
            End If
        End If
    End Sub

    Private Sub webHome_StatusTextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles webHome.StatusTextChanged
        ' A status text is logged only when it changes. An empty text clears the "Indicate" log
        ' instead.
        Dim sStatusText As String = webHome.StatusText
        If String.IsNullOrEmpty(sStatusText) Then
            BaseApp.Current.GlobalLogger.Clear("Indicate")
        ElseIf sStatusText <> sLastStatusText Then
            BaseApp.Current.GlobalLogger.AppendLine("Indicate", sStatusText)
        End If
        sLastStatusText = sStatusText
    End Sub

    ''' <summary>
    ''' Raised while the search thread runs. RefreshTitle is reached by its name as a string through
    ''' InvokeSafeMethod2, so renaming or hiding that method breaks this call without a compile
    ''' error.
    ''' </summary>
    Private Sub cEngine_RunningStateChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            BaseApp.Current.ThreadSafeCalls.InvokeSafeMethod2(True, Me, Me, "RefreshTitle", Nothing)
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Setting e.Cancel tells the generator that the abort or restart was refused. A running search
    ''' is aborted after a yes to event 3007. A search already aborting is never aborted again. Any
    ''' other state restarts the search after a yes to event 3009. If Generate returns False,
    ''' nothing is done and the request is not cancelled. Any exception also cancels it.
    ''' </summary>
    Private Sub htmGen_eAbortBackgroundThread(ByVal sender As Object, ByVal e As CancelEventArgs)
        Try
            If cEngine.RunningState = enSearchEngineRunningState.Running Then
                If BaseApp.Current.EventMan.Generate(3007) Then
                    'se c'e' gia' una ricerca in esecuzione... se vuoi 
                    'la chiudi... lo dico io cosa vuol dire "abort"?!?!?
                    If BaseApp.Current.EventMan.Display() <> enMsgBoxResult.yes Then
                        'non volevi chiuderla.... oh see...
                        e.Cancel = True
                    Else
                        'mo si che cominciamo a ragionare....
                        cEngine.RunningState = enSearchEngineRunningState.Aborting
                    End If
                End If
            ElseIf cEngine.RunningState = enSearchEngineRunningState.Aborting Then
                'Il motore della ricerca è già in fase di chiusura...
                'Non lo posso chiudere più di quanto gia' non lo stiamo facendo no???? 
                e.Cancel = True
            Else
                'RunningState = End, Reset...
                If BaseApp.Current.EventMan.Generate(3009) Then
                    'Si vuole aggiornare la ricerca... se vuoi 
                    'la chiudi e ne riparti una nuova... 
                    'ovviamente mmm.... si', fa' te.... NO????
                    If BaseApp.Current.EventMan.Display() <> enMsgBoxResult.yes Then
                        'non volevi chiuderla.... oh see...
                        e.Cancel = True
                    Else
                        ' The generator is reset before the new search thread is created and
                        ' started.
                        htmGen.Reset()
                        Dim Thr As Threading.Thread = priCreateNewBackgroundSearchThread()
                        If Thr IsNot Nothing Then
                            Thr.Start()
                        End If
                        If My.Settings.SearchTimerRefresh Then
                            RemoveHandler timRefresh.Tick, AddressOf timRefresh_Tick
                            AddHandler timRefresh.Tick, AddressOf timRefresh_Tick
                            timRefresh.Enabled = True
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
            e.Cancel = True
        End Try
    End Sub

    Private Sub htmGen_eOpenForm(ByVal sender As Object, ByVal e As OpenFormEventArgs)
        If e.HasParameters Then
            Dim GUIDSEL As Guid = Guid.Empty
            If e.Parameters.TryGetValue("GUIDSEL", GUIDSEL) Then
                'Devo aprire una form dalla TreeView, ma devo prima individuare 
                'quale form sia aperta in questo momento (o sotto forma di finestra 'figlio,
                'o "docked" nel docking manager...
                'vedi
                FormManager(Of WinManager.WinManager).Current.EnsureVisibleInTree(e.Object, GUIDSEL, False, True)
            End If
        End If
        'abbiamo finito, apri la finestra di dialogo....
        FormManager.Current.Open(e)
    End Sub

    Private Sub htmGen_eOpenTreeNode(ByVal sender As Object, ByVal e As OpenFormEventArgs)
        If e.HasParameters Then
            Dim GUIDSEL As Guid = Guid.Empty
            If e.Parameters.TryGetValue("GUIDSEL", GUIDSEL) Then
                'Devo aprire una form dalla TreeView, ma devo prima individuare 
                'quale form sia aperta in questo momento (o sotto forma di finestra 'figlio,
                'o "docked" nel docking manager...
                'vedi
                FormManager(Of WinManager.WinManager).Current.EnsureVisibleInTree(e.Object, GUIDSEL)
            End If
        End If
    End Sub

    Private Sub htmGen_eRefresh(ByVal iPageNumber As Integer)
        webHome.Refresh()
    End Sub

    ''' <summary>
    ''' Invoke moves the update to the UI thread and blocks the raising thread until RefreshNode
    ''' finishes.
    ''' </summary>
    Private Sub htmGen_eRefreshNode(ByVal sNodeName As String)
        Try
            If delRefreshNode IsNot Nothing Then
                Invoke(delRefreshNode, sNodeName)
            End If
        Catch Ex As Exception
            BaseApp.Current.GlobalLogger.Append(Ex)
        End Try
    End Sub

    Public Sub RefreshNode(ByVal sNodeName As String)
        Try
            ' Elements are looked up by id in the loaded document. A missing element throws, and
            ' the exception is only logged. "pages" is mirrored into "pagesbottom" so both
            ' page-link bars match.
            webHome.Document.All(sNodeName).InnerHtml = htmGen(sNodeName)
            'Bug 0000136! Aggiorna sia l'html della "pages" sia quello della "pagesbottom".
            If sNodeName = "pages" Then
                webHome.Document.All(sNodeName & "bottom").InnerHtml = htmGen(sNodeName)
            End If
        Catch Ex As Exception
            BaseApp.Current.GlobalLogger.Append(Ex)
        End Try
    End Sub

    Public Sub RefreshPage()
        Try
            'E' molto piu' semplice e veloce: aggiorno solo i div
            'che contengono informazioni diverse, senza stare a rileggerme 2 volte tutti!
            webHome.Document.All("status").InnerHtml = htmGen("status")
            webHome.Document.All("results").InnerHtml = htmGen("results")
            ' The page links are built once and written to both the top and bottom bars.
            Dim sContent As String = htmGen("pages")
            webHome.Document.All("pages").InnerHtml = sContent
            webHome.Document.All("pagesbottom").InnerHtml = sContent
            RefreshTitle()
        Catch Ex As Exception
            BaseApp.Current.GlobalLogger.Append(Ex)
        End Try
    End Sub

    Public Sub RefreshTitle()
        If webHome.Document IsNot Nothing Then
            Dim sTitle As String = Me.PageTitle
            If Not String.IsNullOrEmpty(sTitle) Then
                If cEngine.RunningState = enSearchEngineRunningState.Running Then
                    ' The title reads, for example, "Title (in corso...)" while running, or "Title
                    ' (42)" with 42 result rows once done.
                    sTitle = String.Format("{0} ({1}...)", sTitle, BaseApp.GetString("in corso"))
                Else
                    sTitle = String.Format("{0} ({1})", sTitle, cEngine.ResultsTable.Rows.Count)
                End If
            Else
                ' An empty page title falls back to "Cerca". Without a loaded document the caption
                ' is left unchanged.
                sTitle = BaseApp.GetString("Cerca")
            End If
            Me.Text = sTitle
            Me.TabText = sTitle
        End If
    End Sub

    Private Sub timRefresh_Tick(ByVal sender As Object, ByVal e As EventArgs)
        ' Prevengo che la routine venga eseguita più di una volta
        ' ( caso in cui l'Interval della routine sia inferiore al
        ' tempo di esecuzione della routine stessa ).
        ' Successivamente verrà riaggiunto l'handler dell'evento Tick. 
        RemoveHandler timRefresh.Tick, AddressOf timRefresh_Tick
        RefreshPage()
        ' Every tick ends with a full RefreshPage. So the last tick after the search stops still
        ' draws the final results before the timer is disabled.
        If cEngine.RunningState = enSearchEngineRunningState.Running Then
            ' La ricerca è ancora in corso, aggiungo nuovamente l'handler.
            AddHandler timRefresh.Tick, AddressOf timRefresh_Tick
        Else
            ' La ricerca è terminata, non ho più bisogno del controllo periodico,
            ' disattivo il Timer.
            timRefresh.Enabled = False
        End If
    End Sub

    Private Function priCreateNewBackgroundSearchThread() As Threading.Thread
        Dim th As Threading.Thread = Nothing
        Try
            ' Environment.TickCount only makes each thread name distinct in the log.
            Dim sThreadName As String = String.Format("BackgroundSearch.{0}", Environment.TickCount)
            Dim ths As New Threading.ThreadStart(
            Sub()
                Dim tms As Stopwatch = Stopwatch.StartNew
                Try
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Search", enGlobalLoggerSeverity.Warning, "{0} thread started", sThreadName)
                    AddHandler cEngine.RunningStateChanged, AddressOf cEngine_RunningStateChanged
                    ' A new search starts only if none is running or aborting. Otherwise the
                    ' thread just logs and exits.
                    If Not cEngine Is Nothing AndAlso
                        (cEngine.RunningState <> enSearchEngineRunningState.Running) AndAlso
                        (cEngine.RunningState <> enSearchEngineRunningState.Aborting) Then
                        cEngine.Search()
                    End If
                Catch ex As Exception
                    BaseApp.Current.GlobalLogger.Append("Search", enGlobalLoggerSeverity.Critical, ex)
                Finally
                    BaseApp.Current.GlobalLogger.AppendFormatLine("Search", enGlobalLoggerSeverity.Warning, "{0} thread ended. Elapsed time: {1}.", sThreadName, tms.Elapsed.ToString)
                    ' The engine's state changes are forwarded only while this thread runs,
                    ' because the handler is removed here in Finally.
                    RemoveHandler cEngine.RunningStateChanged, AddressOf cEngine_RunningStateChanged
                    tms.Stop()
                    tms = Nothing
                End Try

            End Sub)
            th = New Threading.Thread(ths)
            th.Name = sThreadName
            ' As a background, lowest-priority thread, it never keeps the process alive at exit.
            th.IsBackground = True
            ' The application culture is copied so that strings and formats built on this thread
            ' match the UI.
            th.CurrentCulture = My.Application.Culture
            th.CurrentUICulture = My.Application.UICulture
            th.Priority = Threading.ThreadPriority.Lowest
        Catch ex As Exception
            ' On failure Nothing is returned, and callers then skip Start.
            th = Nothing
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return th
    End Function

#End Region

#Region "New/Dispose"

    Public Sub New(ByRef cEngineNEW As absSearchEngine)
        MyBase.New()
        Me.htmGen = Nothing
        Me.cEngine = cEngineNEW
        Me.sPageTitle = String.Empty
        Me.delRefreshNode = Nothing
        Me.sLastStatusText = String.Empty
        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        If Not My.Settings.SearchTimerRefresh Then
            ' Node-by-node refresh and timer refresh are exclusive. With the timer on,
            ' delRefreshNode stays Nothing, so eRefreshNode is ignored and the timer redraws the
            ' whole page.
            Me.delRefreshNode = AddressOf Me.RefreshNode
        Else
            Me.delRefreshNode = Nothing
        End If
        ' Assegna all'Help Provider la cartella dove si trova il file di Aiuto
        hlpProv.HelpNamespace = BaseApp.HelpFile
        ' Associa il file di Aiuto al FormCorrente (Modalità Argomento )
        hlpProv.SetHelpKeyword(Me, "cem4_Rapida_Finestre_Ricerca.htm")
        hlpProv.SetHelpNavigator(Me, HelpNavigator.Topic)
        hlpProv.SetShowHelp(Me, True)
    End Sub

#End Region

End Class

#End Region
