' A Windows Forms window that shows the progress of an update download run by an absAutoUpdater,
' and the log lines for the "Autoupdate" area. The constructor takes the updater from
' BaseApp.Current.TasteSpicy. Assigning it wires OK and Cancel to the synchronous or async
' handlers, and InitializeAutoUpdate builds the state and log delegates. On Load the form
' subscribes itself to the updater and the global logger, which call those delegates, and
' FormClosed unsubscribes it. A one-shot timer, re-armed by the state delegate only while
' preparing or working and visible, polls State to refresh labels, icon and progress bar.
Imports System.ComponentModel
Imports MyDownloader.Core.Common
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.AutoUpdater.Core.Enums
Imports Jallavik.Framework.AutoUpdater.Core.Events

Namespace Jallavik.Framework.AutoUpdater
''' <summary>
''' Acts as window-style provider, extended log listener, log dumper and updater listener; the
''' listener interfaces read its delegates through the public properties below.
''' </summary>
Public Class frmUpdateProgress
    Implements IAppWinStyle, Log.IGlobalLoggerExtendedListener, Log.IGlobalLoggerDumper, IAutoUpdaterBaseListener

    ''' <summary>
    ''' Format string with one placeholder for the elapsed time, shown in txtLeft for every state
    ''' except Working and Paused; InitializeAutoUpdate replaces it with its BaseApp.GetString
    ''' translation.
    ''' </summary>
    Private sCompletedInText As String = "0 byte, completato in {0}"

#Region " Risorse per IAutoUpdaterBase Events "

    <Browsable(False), Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property AutoUpdater As absAutoUpdater
        Get
            Return cAutoUpdater
        End Get
        Protected Set
            ' All four possible Click handlers are removed first, so assigning the updater again
            ' never leaves two handlers on one button. The sync pair is attached only when
            ' AutoUpdaterVersion is exactly "clAutoUpdaterWS", and the async pair otherwise; a
            ' Nothing updater leaves both buttons without handlers.
            cAutoUpdater = Value
            RemoveHandler buOK.Click, AddressOf buOK_Click
            RemoveHandler buCancel.Click, AddressOf buCancel_Click
            RemoveHandler buOK.Click, AddressOf buOkAsync_Click
            RemoveHandler buCancel.Click, AddressOf buCancelAsync_Click
            If cAutoUpdater IsNot Nothing Then
                If cAutoUpdater.AutoUpdaterVersion = "clAutoUpdaterWS" Then
                    AddHandler buOK.Click, AddressOf buOK_Click
                    AddHandler buCancel.Click, AddressOf buCancel_Click
                Else
                    AddHandler buOK.Click, AddressOf buOkAsync_Click
                    AddHandler buCancel.Click, AddressOf buCancelAsync_Click
                End If
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Acts only on a real change. The Tick handler is always removed before enabling, so an
    ''' enabled timer carries exactly one handler. The interval has a 500 ms floor: 100 becomes 500,
    ''' while 1000 stays.
    ''' </summary>
    Protected Property RefreshTimerEnabled() As Boolean
        Get
            Return timUPD.Enabled
        End Get
        Set(value As Boolean)
            If timUPD.Enabled <> value Then
                RemoveHandler timUPD.Tick, AddressOf timUPD_Tick
                If value Then
                    AddHandler timUPD.Tick, AddressOf timUPD_Tick
                    If timUPD.Interval < 500 Then timUPD.Interval = 500
                End If
                timUPD.Enabled = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Backing fields for the delegate properties; they stay Nothing until InitializeAutoUpdate
    ''' runs, and Load and Tick check for that.
    ''' </summary>
    Private cAutoUpdater As absAutoUpdater = Nothing
    Private deleUpdatesAvailableChangedDelegate As UpdatesAvailableChangedEventHandler(Of EventArgs(Of Boolean)) = Nothing
    Private deleUpdatesStateChangedEventDelegate As StateChangedEventHandler(Of EventArgs(Of enDownloaderState)) = Nothing
    Private deleLogEventTriggeredDelegate As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs) = Nothing

    ''' <summary>
    ''' Undoes Load: the logger subscription is removed only under the same non-Nothing updater
    ''' condition under which Load added it.
    ''' </summary>
    Private Sub frmUpdateProgress_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        RefreshTimerEnabled = False
        If AutoUpdater IsNot Nothing Then
            AutoUpdater.UnSubscribe(Me)
            BaseApp.Current.GlobalLogger.UnSubscribe(Me)
        End If
    End Sub

    Private Sub frmUpdateProgress_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' A user close is turned into Hide, so the instance, its subscriptions and its state
        ' survive for the next Show; any other close reason really closes the form and reaches
        ' FormClosed.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        Else
            e.Cancel = False
        End If
    End Sub

    Private Sub frmUpdateProgress_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If AutoUpdater IsNot Nothing Then
            ' Subscription comes first, then the existing dump fills txtLog, then the logger
            ' subscription, so later log events append after the dumped text.
            AutoUpdater.Subscribe(Me)
            txtLog.Text = AutoUpdater.DumpContent
            BaseApp.Current.GlobalLogger.Subscribe(Me)
            txtURL.Text = AutoUpdater.URL
            ' With updates pending, the state delegate runs once at once with the current State,
            ' so the labels are filled before the first timer tick.
            If AutoUpdater.UpdatesAvailable Then
                If UpdatesStateChangedEventDelegate IsNot Nothing Then
                    Dim args As New EventArgs(Of enDownloaderState)(AutoUpdater.State)
                    UpdatesStateChangedEventDelegate.Invoke(AutoUpdater, args)
                End If
                RefreshTimerEnabled = True
            End If
        End If
    End Sub

    Private Sub frmUpdateProgress_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' Hiding stops polling; showing starts it, and the first tick then decides whether it
        ' continues.
        RefreshTimerEnabled = Me.Visible
    End Sub

    Private Sub niCompleted_BalloonTipClicked(sender As Object, e As EventArgs) Handles niCompleted.BalloonTipClicked
        ' The tray icon is shown only to carry the Ended balloon, so it is hidden again once the
        ' balloon is clicked or closed.
        niCompleted.Visible = False
    End Sub

    Private Sub niCompleted_BalloonTipClosed(sender As Object, e As EventArgs) Handles niCompleted.BalloonTipClosed
        niCompleted.Visible = False
    End Sub

    Private Sub timUPD_Tick(sender As Object, e As EventArgs)
        ' Disabling first makes each tick one-shot; the state delegate's Finally re-arms the timer
        ' only for the preparing states and Working while the form is visible.
        RefreshTimerEnabled = False
        If AutoUpdater IsNot Nothing Then
            If UpdatesStateChangedEventDelegate IsNot Nothing Then
                Dim args As New EventArgs(Of enDownloaderState)(AutoUpdater.State)
                UpdatesStateChangedEventDelegate.Invoke(AutoUpdater, args)
            End If
        End If
    End Sub

    Private Sub buHelp_Click(sender As Object, e As EventArgs) Handles buHelp.Click
        ' Uses the keyword set in the constructor; buHelp is visible only when that keyword was
        ' found.
        Help.ShowHelp(Me, hlpProv.HelpNamespace, hlpProv.GetHelpKeyword(Me))
    End Sub

    Public Sub New()
        ' La chiamata è richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' In the designer none of the runtime wiring below runs.
        If BaseApp.DesignMode = False Then
            If BaseApp.Current.TasteSpicy IsNot Nothing AndAlso BaseApp.Current.TasteSpicy.AutoUpdater IsNot Nothing Then
                ' Goes through the AutoUpdater setter, so the buttons are wired here. Without an
                ' updater, InitializeAutoUpdate is skipped and the delegates stay Nothing.
                AutoUpdater = BaseApp.Current.TasteSpicy.AutoUpdater
                InitializeAutoUpdate()
            End If
            BaseApp.FixDefaultFont(Me.Controls)
            If BaseApp.Current.ThemeMan IsNot Nothing Then BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
            niCompleted.BalloonTipTitle = BaseApp.GetString("Download completato") & " (" & BaseApp.Current.WindowsTitle & ")"

            ' Help setup
            Dim HelpKey As Object = BaseApp.Current.GlobalObject("HelpPage." & Name)
            ' The key comes from GlobalObject under "HelpPage." followed by the form's Name, e.g.
            ' "HelpPage.frmUpdateProgress".
            If HelpKey IsNot Nothing Then
                hlpProv.HelpNamespace = BaseApp.HelpFile
                hlpProv.SetHelpKeyword(Me, HelpKey.ToString)
                hlpProv.SetHelpNavigator(Me, HelpNavigator.Topic)
                hlpProv.SetShowHelp(Me, True)
                buHelp.Visible = True
            Else
                buHelp.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the delegates the updater and logger call. UpdatesAvailableChangedDelegate is left
    ''' Nothing, so availability changes are not handled here.
    ''' </summary>
    Sub InitializeAutoUpdate() Implements IAutoUpdaterBaseListener.InitializeAutoUpdate
        sCompletedInText = BaseApp.GetString(sCompletedInText)
        UpdatesAvailableChangedDelegate = Nothing
        UpdatesStateChangedEventDelegate =
           Sub(sender As absAutoUpdater, e As EventArgs(Of enDownloaderState))
               ' When clThreadSafeCalls reports InvokeRequired, the delegate passes itself and its
               ' arguments to clThreadSafeCalls.Invoke instead of touching controls in this call.
               If clThreadSafeCalls.InvokeRequired Then
                   clThreadSafeCalls.Invoke(UpdatesStateChangedEventDelegate, New Object() {sender, e})
               Else
                   ' Defaults to stop polling; only the preparing states and Working set it, and
                   ' the Finally applies it even after an exception.
                   Dim ReStartRefreshTimer As Boolean = False
                   Try
                       Dim strb As String = String.Empty
                       Dim allowCancel As Boolean = True
                       If sender IsNot Nothing Then
                           txtTransferredSize.Text = BaseApp.GetStringFormat("{0} di {1}", {ByteFormatter.ToString(sender.Transfered), ByteFormatter.ToString(sender.FileSize)})
                           ' A state matched by no Case leaves the status label empty and Cancel
                           ' enabled.
                           Select Case e.Value
                               Case enDownloaderState.Pausing, enDownloaderState.Paused
                                   strb = BaseApp.GetString("Download degli aggiornamenti in pausa")
                                   picIco.BackgroundImage = My.Resources.globePauseds32
                                   allowCancel = False
                               Case enDownloaderState.NeedToPrepare, enDownloaderState.Preparing,
                                  enDownloaderState.WaitingForReconnect, enDownloaderState.Prepared
                                   strb = BaseApp.GetString("Download aggiornamenti in preparazione...")
                                   picIco.BackgroundImage = My.Resources.globeWaits32
                                   allowCancel = False
                                   ReStartRefreshTimer = Me.Visible
                               Case enDownloaderState.Working
                                   strb = BaseApp.GetString("Download degli aggiornamenti in corso...")
                                   picIco.BackgroundImage = My.Resources.globeWorkings32
                                   ReStartRefreshTimer = Me.Visible
                               Case enDownloaderState.EndedWithError
                                   strb = BaseApp.GetString("Errore in fase di download aggiornamenti")
                                   picIco.BackgroundImage = My.Resources.globeErrors32
                                   allowCancel = False
                               Case enDownloaderState.Ended
                                   strb = BaseApp.GetString("Download aggiornamenti completato")
                                   picIco.BackgroundImage = My.Resources.globeEndeds32
                                   allowCancel = False
                                   niCompleted.Visible = True
                                   niCompleted.ShowBalloonTip(5000)
                           End Select
                           labJunk.Text = strb
                           buCancel.Enabled = allowCancel
                           ' Only Working and Paused show live figures: remaining bytes are
                           ' FileSize minus Transfered, and the rate is Rate/1024, e.g. 204800
                           ' gives "200.00 Kb/s". Pausing falls to the Else branch.
                           If e.Value = enDownloaderState.Working Or e.Value = enDownloaderState.Paused Then
                               txtLeft.Text = $"{ByteFormatter.ToString(sender.FileSize - sender.Transfered)} ({TimeSpanFormatter.ToString(sender.Left)})"
                               txtProgressRateState.Text = $"{sender.Progress:0.00}% - {sender.Rate / 1024:0.00} Kb/s - {e.Value.ToString()}"
                           Else
                               txtLeft.Text = String.Format(sCompletedInText, TimeSpanFormatter.ToString(sender.Elapsed))
                               ' Calculate Average Speed
                               Dim avgRate As Double = If(sender.Elapsed.TotalSeconds > 0, sender.FileSize / sender.Elapsed.TotalSeconds / 1024, 0.0)
                               ' avgRate is FileSize / elapsed seconds / 1024, e.g. 10485760 bytes
                               ' in 20 s gives 512.00 Kb/s; a zero Elapsed gives 0.0 instead of a
                               ' division by zero.
                               txtProgressRateState.Text = $"{sender.Progress:0.00}% - {avgRate:0.00} Kb/s - {e.Value.ToString()}"
                           End If

                           ' CInt rounds Progress to the nearest integer, e.g. 42.7 becomes 43; a
                           ' value outside the bar's range throws and lands in the Catch below.
                           proProgresso.Value = CInt(sender.Progress)
                           txtAltro.Text = sender.LocalFile & Environment.NewLine & sender.StatusMessage
                           ' Clearing LastError after logging it as a Warning keeps the same error
                           ' from being logged again on every later tick.
                           If sender.LastError IsNot Nothing Then
                               BaseApp.Current.GlobalLogger.Append("Autoupdate", enGlobalLoggerSeverity.Warning, sender.LastError)
                               sender.LastError = Nothing
                           End If
                       End If
                   Catch ex As Exception
                       ' Exceptions are logged and not rethrown, so a failed refresh only ends
                       ' polling through the Finally.
                       BaseApp.Current.GlobalLogger.Append(ex)
                   Finally
                       RefreshTimerEnabled = ReStartRefreshTimer
                   End Try
               End If
           End Sub

        LogEventTriggeredDelegate =
           Sub(sender As Object, e As ExtendedLogEventArgs)
               ' Same self-dispatch through clThreadSafeCalls as the state delegate, since log
               ' events may be raised from other threads.
               If clThreadSafeCalls.InvokeRequired Then
                   clThreadSafeCalls.Invoke(LogEventTriggeredDelegate, New Object() {sender, e})
               Else
                   ' if IndexPosition < 0 append data to the log
                   If e.IndexPosition < 0 Then
                       ' A negative IndexPosition appends a timestamped line. Otherwise the raw
                       ' text is inserted at that character position, which throws if the position
                       ' exceeds the log's length.
                       Dim sRiga As String = $"{e.TimeStamp:yyyy-MM-dd HH:mm:ss} - {e.Text}"
                       txtLog.AppendText(sRiga)
                   Else
                       ' if IndexPosition >= 0 insert line inside the log
                       txtLog.Text = txtLog.Text.Insert(e.IndexPosition, e.Text)
                   End If
               End If
           End Sub
    End Sub

    ' Rapresenta tutti i controlli che svolgono la funzione di barra del titolo
    Public ReadOnly Property TitleControls As Control() Implements IAppWinStyle.TitleControls
        Get
            ' panTitolo is the only control that acts as this window's title bar.
            Return New Control() {panTitolo}
        End Get
    End Property

    Public Property UpdatesAvailableChangedDelegate As UpdatesAvailableChangedEventHandler(Of EventArgs(Of Boolean)) Implements IAutoUpdaterBaseListener.UpdatesAvailableChangedDelegate
        Get
            Return deleUpdatesAvailableChangedDelegate
        End Get
        Protected Set(value As UpdatesAvailableChangedEventHandler(Of EventArgs(Of Boolean)))
            deleUpdatesAvailableChangedDelegate = value
        End Set
    End Property

    Public Property UpdatesStateChangedEventDelegate As StateChangedEventHandler(Of EventArgs(Of enDownloaderState)) Implements IAutoUpdaterBaseListener.UpdatesStateChangedEventDelegate
        Get
            Return deleUpdatesStateChangedEventDelegate
        End Get
        Protected Set(value As StateChangedEventHandler(Of EventArgs(Of enDownloaderState)))
            deleUpdatesStateChangedEventDelegate = value
        End Set
    End Property

    Public ReadOnly Property LogClearedDelegate As EventHandler(Of EventArgs(Of String)) Implements Log.IGlobalLoggerExtendedListener.LogClearedDelegate
        Get
            ' Returning Nothing means the form registers no handler for log clears, so txtLog
            ' keeps its text.
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property MinimalSeverity As enGlobalLoggerSeverity Implements Log.IGlobalLoggerExtendedListener.MinimalSeverity
        Get
            ' Uses the global logger's own threshold, so this listener receives the same
            ' severities that logger records.
            Return BaseApp.Current.GlobalLogger.MinimalSeverity
        End Get
    End Property

    Public ReadOnly Property TargetArea As String Implements Log.IGlobalLoggerExtendedListener.TargetArea
        Get
            ' The same area name the state delegate uses when logging LastError.
            Return "Autoupdate"
        End Get
    End Property

    Public Property LogEventTriggeredDelegate As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs) Implements Log.IGlobalLoggerExtendedListener.LogEventTriggeredDelegate
        Get
            Return deleLogEventTriggeredDelegate
        End Get
        Protected Set(value As ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs))
            deleLogEventTriggeredDelegate = value
        End Set
    End Property

    <Browsable(False), Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property DumpTitle As String Implements Log.IGlobalLoggerDumper.DumpTitle
        Get
            ' With an updater the dump title comes from it; without one it is built from area and
            ' severity, e.g. "Autoupdate - Warning".
            If AutoUpdater IsNot Nothing Then
                Return AutoUpdater.DumpTitle
            Else
                Return $"{TargetArea} - {MinimalSeverity}"
            End If
        End Get
    End Property

    Public ReadOnly Property DumpContent As String Implements Log.IGlobalLoggerDumper.DumpContent
        Get
            ' Without an updater, whatever txtLog shows serves as the dump.
            If AutoUpdater IsNot Nothing Then
                Return AutoUpdater.DumpContent
            Else
                Return txtLog.Text
            End If
        End Get
    End Property

    <Obsolete("Utilizzare l'evento buCancelAsync_Click")>
    Private Sub buCancel_Click(sender As Object, e As EventArgs)
        RefreshTimerEnabled = False
        If AutoUpdater IsNot Nothing Then
            AutoUpdater.AskPauseDownload()
        End If
        Me.Hide()
    End Sub

    <Obsolete("Utilizzare l'evento buOkAsync_Click")>
    Private Sub buOK_Click(sender As Object, e As EventArgs)
        If AutoUpdater IsNot Nothing Then
            Select Case AutoUpdater.State
                Case enDownloaderState.Paused
                    AutoUpdater.StartDownload()
                    RefreshTimerEnabled = True
                Case enDownloaderState.Ended
                    AutoUpdater.AskApplyPatch()
            End Select
        End If
        Me.Hide()
    End Sub

    ''' <summary>
    ''' The download is paused and polling stopped only when the user answers Yes; the form is
    ''' hidden in every case.
    ''' </summary>
    Private Async Sub buCancelAsync_Click(sender As Object, e As EventArgs)
        If AutoUpdater IsNot Nothing Then
            ' Caso AutoUpdaterVersion <> clAutoUpdaterWS dobbiamo chiedere all'utente se è proprio vero
            ' che vuole cancellare la sessione
            If Await AutoUpdater.AskPauseDownloadAsync() = enMsgBoxResult.Yes Then
                AutoUpdater.PauseDownload()
                RefreshTimerEnabled = False
            End If
        End If
        Me.Hide()
    End Sub

    Private Async Sub buOkAsync_Click(sender As Object, e As EventArgs)
        If AutoUpdater IsNot Nothing Then
            Select Case AutoUpdater.State
                Case enDownloaderState.Paused
                    ' Polling is enabled only when StartDownload returns True.
                    RefreshTimerEnabled = AutoUpdater.StartDownload()
                Case enDownloaderState.Ended
                    ' Ended asks for confirmation, and StartUpdate runs only on Yes.
                    Dim q As enMsgBoxResult = Await AutoUpdater.AskApplyPatchAsync()
                    If q = enMsgBoxResult.Yes Then
                        AutoUpdater.StartUpdate()
                    End If
            End Select
        End If
        Me.Hide()
    End Sub
End Class
End Namespace
