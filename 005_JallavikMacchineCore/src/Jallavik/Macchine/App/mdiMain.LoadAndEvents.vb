' Connects the main MDI window to application services when it is built and loaded, and
' disconnects them when it closes. The constructor runs the initialisers and attaches the Load and
' FormClosing handlers only outside design mode. Load subscribes to the close request, the auto
' updater, the window manager's dock-panel events and the scheduler. FormClosing and FormClosed
' undo those subscriptions. Updater and logger callbacks can arrive off the UI thread, so each
' listener re-invokes itself through clThreadSafeCalls with a stored delegate before it touches
' status-bar items. Routed UI commands, user-switch checks, the post-login program update and the
' update-check command are also handled here.
Imports Jallavik.Macchine.Core
Imports System.ComponentModel

Imports Jallavik.Framework.Data.Sql

Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.AutoUpdater.Core.Enums
Imports Jallavik.Framework.Nduja.Core
Imports Jallavik.Framework.Nduja.Core.Interfaces

Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Time.Scheduler.Interfaces
Imports Jallavik.Framework.Core.Time.Scheduler
Imports Jallavik.Framework.Nduja.Core.Enums

Namespace Global.Jallavik.Macchine.App

    Partial Public Class mdiMain
        Inherits Form
        Implements IAutoUpdaterBaseListener, IAsyncNdujaCheckSupport, IGlobalLoggerExtendedListener, ITaskTarget

#Region " Method "

        ''' <summary>
        ''' Attached in New, not by Handles. Any exception in the setup is logged, and the Finally
        ''' block still runs GoHome (unless debug-suppressed) and closes the splash screen, so a
        ''' failure part way through does not leave the splash open.
        ''' </summary>
        Private Sub mdiMain_Load(sender As Object, e As EventArgs)
            Try
                ' Starts a timer under the form's name; WatchElapsed and WatchStop in the Finally
                ' block report against it.
                BaseApp.Current.GlobalLogger.WatchStart(Me.Name, "Entering event 'mdiMain_Load'.")

                AddHandler BaseApp.Current.MustCloseCall, AddressOf BaseApp_MustCloseCall
                ' FormClosing makes the matching UnSubscribe call under the same null checks.
                If BaseApp.Current.TasteSpicy IsNot Nothing AndAlso BaseApp.Current.TasteSpicy.AutoUpdater IsNot Nothing Then BaseApp.Current.TasteSpicy.AutoUpdater.Subscribe(Me)
                hlpProv.HelpNamespace = BaseApp.HelpFile
                Me.Text = BaseApp.Current.WindowsTitle
                mnuHelpAbout.Text = mnuHelpAbout.Text & " " & BaseApp.Current.WindowsTitle & "... "

                BaseApp.Current.GlobalLogger.AppendLine("Indicate.Direttiva", My.Settings.DirettivaDS)

                ' The comparison ignores case, and any value other than "it" takes the English
                ' branch. The menu items for the active language are disabled so it cannot be
                ' chosen again.
                If BaseApp.Localisation.ToLowerInvariant = "it" Then
                    buLocale.Image = Macchine.Core.Resources.Resources.mnuLocaleITs16
                    mnuViewLocaleITA.Enabled = False
                    mnuLocaleITA.Enabled = False
                Else
                    buLocale.Image = Macchine.Core.Resources.Resources.mnuLocaleENs16
                    mnuViewLocaleENG.Enabled = False
                    mnuLocaleENG.Enabled = False
                End If

                ' The manager is disposed in FormClosing.
                manEditMenu = New Framework.UI.Menu.clEditMenuManager(mnuEdit, barMain)
                SearchScope = CEMApp.enSearchScope.All
                priRefreshUpdateMenu()
                ' The file-sharing manager item is changed only when the database file check
                ' passes; otherwise it keeps its designer visibility. The view item below follows
                ' IsSync in every case.
                If BaseApp.Current.ConnectionMan.CheckDatabaseFile Then mnuToolManFileSharing.Visible = Macchine.Core.Files.Sharing.clFileSharingConnectionManager.IsSync
                mnuViewFileSharing.Visible = Macchine.Core.Files.Sharing.clFileSharingConnectionManager.IsSync

                priInitBuyButton()

                ' The dock panel must be parented to this form before the window manager's Init
                ' receives it.
                cDockPanel.Parent = Me
                ' The handlers are attached before Init, so any events Init raises already reach
                ' this form.
                With FormManager.Current(GetType(Macchine.Core.WinManager.WinManager))
                    AddHandler .eInitDockPanel, AddressOf WinMan_eInitDockPanel
                    AddHandler .eLoadDockPanel, AddressOf WinMan_eLoadDockPanel
                    AddHandler .eResetDockPanel, AddressOf WinMan_eResetDockPanel
                    AddHandler .eOpenedForm, AddressOf WinMan_eOpenedForm
                    AddHandler .eClosedForm, AddressOf WinMan_eClosedForm
                    Call .Init(cDockPanel)
                End With

                ' The per-user value wins, and an empty one falls back to the system user.
                ' Example: user value empty and system value "IMP" gives sImpExp = "IMP", so Test
                ' Import is shown.
                Dim sImpExp As String = If(String.IsNullOrEmpty(clUtente.CurrentUser.Configurazione("CEM464.ExpImp.System.Config")), clUtente.SystemUser.Configurazione("CEM464.ExpImp.System.Config"), clUtente.CurrentUser.Configurazione("CEM464.ExpImp.System.Config"))
                ' Debug features are tested as substrings. If the Try block fails before this
                ' line, the field keeps its empty initial value and the Finally block treats no
                ' flag as set.
                sDebugFeatures = clUtente.CurrentUser.Configurazione("CEM475.System.Debug.Features")
                ' Only "ALL" or "IMP" shows the item; any other value, such as "EXP", hides it.
                mnuFileTestImport.Visible = sImpExp = "ALL" Or sImpExp = "IMP"
                mnuToolManSchemi.Visible = sDebugFeatures.Contains("docFTVR.SCX")
                buSaveAll.ToolTipText = BaseApp.GetString("Nessuna finestra con modifiche in sospeso da salvare")

                ' Registers this form as an ITaskTarget for the auto-save task attribute.
                ' FormClosing removes it with UnSubscribe.
                BaseApp(Of CEMApp).Current.Scheduler.Subscribe(cAutoSaveTaskAttribute, Me)

                mnuToolDebug.Visible = False
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            Finally
                ' A "HOME0" substring in the debug features skips opening the home view.
                If Not sDebugFeatures.Contains("HOME0") Then
                    BaseApp.Current.GlobalLogger.WatchElapsed(Me.Name, "Calling 'GoHome()'.")
                    GoHome()
                    BaseApp.Current.GlobalLogger.WatchElapsed(Me.Name, "Called 'GoHome()'.")
                End If
                BaseApp.Current.GlobalLogger.WatchStop(Me.Name, "Exiting event 'mdiMain_Load'.")
                ' Closing the splash is the last step, after the home view has had its chance to
                ' open.
                SplashScreen.SplashScreen.CloseForm()
            End Try
        End Sub

        ''' <summary>
        ''' Acts only on commands no earlier handler has claimed. Managed is set up front and reset
        ''' in the final Else, so unrecognised names stay unclaimed for other handlers.
        ''' </summary>
        Private Sub mdiMain_ExecuteUICommand(sender As Object, e As ExecuteUICommandCancelEventArgs) Handles Me.ExecuteUICommand
            If Not e.Managed Then
                Const bOK As Integer = 1
                Const bKO As Integer = 0
                Dim iStatus As Integer = bOK, bEventDisplay As Boolean = False
                e.Managed = True

                ' The HOME2 names match by prefix and only when the sender is an
                ' OpenDocFormEventArgs. The export names must match exactly.
                If e.Name.StartsWith("HOME2.MACCHINA.0") AndAlso TypeOf sender Is OpenDocFormEventArgs Then
                    GoHomeMacchina(e.Value, 0)
                ElseIf e.Name.StartsWith("HOME2.MACCHINA.1") AndAlso TypeOf sender Is OpenDocFormEventArgs Then
                    GoHomeMacchina(e.Value, 1)
                ElseIf e.Name = "mnuFileExportMacchina" Then
                    ' A missing value is passed on as an empty string.
                    ExportMacchina(If(e.Value Is Nothing, String.Empty, e.Value.ToString))
                ElseIf e.Name = "mnuFileExportNorma" Then
                    ExportNorma(If(e.Value Is Nothing, String.Empty, e.Value.ToString))
                Else
                    e.Managed = False
                End If

                ' Cancel follows iStatus. bEventDisplay decides whether the event manager's
                ' pending message is shown.
                If iStatus = bKO Then
                    e.Cancel = True
                    If bEventDisplay Then BaseApp.Current.EventMan.Display()
                Else
                    e.Cancel = False
                End If
            End If
        End Sub

        ''' <summary>
        ''' Attached in New. Teardown is skipped when an earlier handler has already cancelled the
        ''' close, so a cancelled close leaves every subscription in place.
        ''' </summary>
        Private Sub mdiMain_FormClosing(sender As Object, e As FormClosingEventArgs)
            Try
                If Not e.Cancel Then
                    RemoveHandler BaseApp.Current.MustCloseCall, AddressOf BaseApp_MustCloseCall
                    If BaseApp.Current.TasteSpicy IsNot Nothing Then
                        If TypeOf BaseApp.Current.TasteSpicy Is absBaseSpicyGUI Then
                            ' The key-status event exists only on the absBaseSpicyGUI subtype, so
                            ' the handler is removed only after a type check.
                            RemoveHandler DirectCast(BaseApp.Current.TasteSpicy, absBaseSpicyGUI).CheckOnlineNdujaKeyStatusCompleted, AddressOf TasteNduja_CheckOnlineNdujaKeyStatusCompleted
                        End If
                        If BaseApp.Current.TasteSpicy.AutoUpdater IsNot Nothing Then
                            BaseApp.Current.TasteSpicy.AutoUpdater.UnSubscribe(Me)
                            ' A download in progress is paused rather than left running while the
                            ' window goes away.
                            If BaseApp.Current.TasteSpicy.AutoUpdater.UpdatesAvailable Then
                                BaseApp.Current.TasteSpicy.AutoUpdater.PauseDownload(True)
                            End If
                        End If
                    End If
                    ' Stops the progress timer so it cannot tick against a closing form.
                    timUpd.Enabled = False

                    FormManager.Current.OnResetDockPanel()
                    BaseApp(Of CEMApp).Current.Scheduler.UnSubscribe(Me)
                    manEditMenu.Dispose()
                End If
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Sub

        ''' <summary>
        ''' Unsubscribes from the global logger and clears the marshalling delegates used by the
        ''' listener callbacks below.
        ''' </summary>
        Private Sub mdiMain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
            BaseApp.Current.GlobalLogger.UnSubscribe(Me)
            LogClearedDelegate = Nothing
            LogEventTriggeredDelegate = Nothing
            UpdatesAvailableChangedDelegate = Nothing
            UpdatesStateChangedEventDelegate = Nothing
        End Sub

        ''' <summary>
        ''' Calls ReMerge each time a different MDI child becomes active.
        ''' </summary>
        Private Sub mdiMain_MdiChildActivate(sender As Object, e As EventArgs) Handles Me.MdiChildActivate
            ReMerge()
        End Sub

        ''' <summary>
        ''' The design-mode guard keeps the designer from running application setup. Load and
        ''' FormClosing are wired only at runtime and only after every initialiser has run.
        ''' </summary>
        Public Sub New()
            InitializeComponent()
            If Not BaseApp.DesignMode Then
                InitializeTask()
                InitializeSearch()
                InitializeIndicate()
                InitializeDockPanel()
                BaseApp.FixDefaultFont(Me.Controls)
                AddHandler FormClosing, AddressOf mdiMain_FormClosing
                priInitializeMultiuser()
                InitializeAutoUpdate()
                AddHandler Load, AddressOf mdiMain_Load
            End If
        End Sub

#End Region

#Region " Variable "

        ''' <summary>
        ''' Starts empty so the substring test in the Load Finally block works even if Load fails
        ''' before this is read.
        ''' </summary>
        Private sDebugFeatures As String = String.Empty

#End Region

#Region " IAutoUpdaterBaseListener "

        ''' <summary>
        ''' Runs again on the UI thread when called from another thread. True shows both progress
        ''' panels and starts timUpd at 500 ms; False hides them and stops the timer.
        ''' </summary>
        Private Sub OnUpdatesAvailableChanged(sender As absAutoUpdater, e As Framework.EventArgs(Of Boolean))
            If clThreadSafeCalls.InvokeRequired Then
                clThreadSafeCalls.Invoke(UpdatesAvailableChangedDelegate, New Object() {sender, e})
            Else
                Try
                    Dim bVisible As Boolean = e.Value
                    panProBar.Visible = bVisible
                    panProText.Visible = bVisible
                    If bVisible Then
                        timUpd.Interval = 500
                        timUpd.Enabled = bVisible
                    Else
                        timUpd.Enabled = bVisible
                    End If
                Catch ex As Exception
                    BaseApp.Current.GlobalLogger.Append(ex)
                End Try
            End If
        End Sub

        ''' <summary>
        ''' "{0:0}" rounds the text to a whole percent, and CInt rounds half to even for the bar.
        ''' Example: Progress 42.6 shows "43%" with bar 43, while 42.5 gives bar 42. Ended only
        ''' stops the timer; every other state sets the 16-pixel state image. With no updates
        ''' available, both panels are hidden.
        ''' </summary>
        Private Sub OnUpdatesStateChanged(sender As absAutoUpdater, e As Framework.EventArgs(Of enDownloaderState))
            If clThreadSafeCalls.InvokeRequired Then
                clThreadSafeCalls.Invoke(UpdatesStateChangedEventDelegate, New Object() {sender, e})
            Else
                Try
                    If sender.UpdatesAvailable Then
                        panProText.ImageScaling = ToolStripItemImageScaling.None
                        panProText.Text = String.Format("{0:0}%", sender.Progress)
                        panProBar.Value = CInt(sender.Progress)
                        Select Case e.Value
                            Case enDownloaderState.Ended
                                timUpd.Enabled = False
                            Case enDownloaderState.Extracting
                                panProText.Image = sender.StateImage(16)
                            Case enDownloaderState.NeedToPrepare, enDownloaderState.Preparing, enDownloaderState.Prepared, enDownloaderState.Working
                                panProText.Image = sender.StateImage(16)
                            Case enDownloaderState.EndedWithError
                                panProText.Image = sender.StateImage(16)
                            Case enDownloaderState.Pausing
                                panProText.Image = sender.StateImage(16)
                            Case Else
                                panProText.Image = sender.StateImage(16)
                        End Select

                        panProBar.Visible = True
                        panProText.Visible = True
                    Else
                        panProBar.Visible = False
                        panProText.Visible = False
                    End If
                Catch ex As Exception
                    BaseApp.Current.GlobalLogger.Append(ex)
                End Try
            End If
        End Sub

#End Region

#Region " IGlobalLoggerExtendedListener Implementation "

        ''' <summary>
        ''' Clears the info panel's text and icon; any exception is silently ignored.
        ''' </summary>
        Private Sub OnLogCleared(sender As Object, e As Framework.EventArgs(Of String))
            If clThreadSafeCalls.InvokeRequired Then
                clThreadSafeCalls.Invoke(LogClearedDelegate, New Object() {sender, e})
            Else
                Try
                    panInfo.Text = String.Empty
                    panInfo.Image = Nothing
                Catch ex As Exception
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Ampersands are doubled because ToolStrip text reads a single &amp; as a mnemonic marker.
        ''' Entries whose target area ends in ".Direttiva", such as the one Load posts, go to their
        ''' own panel, which is shown only for non-empty text.
        ''' </summary>
        Private Sub OnLogEventTriggered(sender As Object, e As ExtendedLogEventArgs)
            If clThreadSafeCalls.InvokeRequired Then
                clThreadSafeCalls.Invoke(LogEventTriggeredDelegate, New Object() {sender, e})
            Else
                Try
                    Dim sLog As String = e.Text.Replace("&", "&&")
                    If e.TargetArea.EndsWith(".Direttiva") Then
                        panDirettiva.Text = sLog.Replace(Environment.NewLine, String.Empty)
                        panDirettiva.Visible = Not String.IsNullOrEmpty(sLog)
                    Else
                        If sLog.Contains(Environment.NewLine) Then
                            ' With a count of 1, Split returns at most one element, so result(0)
                            ' is the whole text, and the Replace then removes its line breaks.
                            Dim result() As String = sLog.Split(CType(Environment.NewLine, Char()), 1, StringSplitOptions.RemoveEmptyEntries)
                            If result IsNot Nothing AndAlso result.Length > 0 Then
                                panInfo.Text = result(0).Replace(Environment.NewLine, String.Empty)
                            Else
                                panInfo.Text = String.Empty
                            End If
                        Else
                            Dim TextInfo As String = panInfo.Text
                            ' A non-negative position inserts into the current text, clamped to
                            ' its length. Example: "Saving" (6 characters), position 10 and "
                            ' done" insert at 6, giving "Saving done". A negative position
                            ' appends.
                            If e.IndexPosition >= 0 Then
                                TextInfo = TextInfo.Insert(Math.Min(e.IndexPosition, TextInfo.Length), sLog)
                            Else
                                TextInfo &= sLog
                            End If
                            panInfo.Text = TextInfo
                        End If

                        ' Only non-Direttiva entries update the severity icon.
                        panInfo.Image = clGlobalLogger.SeverityPictureSize16(e.Severity)
                    End If
                Catch ex As Exception
                End Try
            End If
        End Sub

#End Region

#Region " Event "

        ''' <summary>
        ''' Applies only when the new user's Ruolo is lower than the current one. Open children are
        ''' closed only if event 139 is generated and answered Yes. The switch is cancelled while
        ''' any child remains open, including a child that refused to close.
        ''' </summary>
        Private Sub mnuUsersMan_CheckAuthenticationRoles(ByVal sender As Macchine.Core.Users.UserMan, ByVal args As Framework.CancelEventArgs(Of clUtente))
            If args.Value.Ruolo < clUtente.CurrentUser.Ruolo Then
                If MdiChildren.Length > 0 AndAlso BaseApp.Current.EventMan.Generate(139) Then
                    If BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes Then
                        For Each X As Form In MdiChildren
                            Call X.Close()
                        Next
                    End If
                End If
                args.Cancel = MdiChildren.Length > 0
            End If
        End Sub

        ''' <summary>
        ''' Choosing Italian from either menu re-enables database backup and restore.
        ''' </summary>
        Private Sub mnuLocaleITA_Click_BackupRestore(sender As Object, e As EventArgs) Handles mnuViewLocaleITA.Click, mnuLocaleITA.Click
            mnuFileBackupDB.Enabled = True
            mnuFileRestoreDB.Enabled = True
        End Sub

        ''' <summary>
        ''' Repeats the prompt while children remain and the answer is Yes. A child that cancels its
        ''' own close makes the loop ask again. Once no children remain, an extended logger saver is
        ''' switched to None and the dock panel is reset.
        ''' </summary>
        Private Sub CheckAuthentication(sender As Object, e As System.ComponentModel.CancelEventArgs)
            Dim bEvent As enMsgBoxResult = enMsgBoxResult.Yes
            Do While MdiChildren.Length > 0 And bEvent = enMsgBoxResult.Yes
                BaseApp.Current.EventMan.Generate(139)
                bEvent = BaseApp.Current.EventMan.Display
                If bEvent = enMsgBoxResult.Yes Then
                    For Each X As Form In MdiChildren
                        Call X.Close()
                    Next
                End If
            Loop

            e.Cancel = MdiChildren.Length > 0
            If Not e.Cancel Then
                Dim oSaver As clGlobalLoggerSaver = CType(BaseApp.Current, CEMApp).GlobalLoggerSaver
                If oSaver IsNot Nothing AndAlso TypeOf oSaver Is clGlobalLoggerSaverExtended Then oSaver.SaverMode = enGlobalLoggerSaverMode.None
                FormManager.Current.OnResetDockPanel()
            End If
        End Sub

        ''' <summary>
        ''' Acts only on an OK status. When RunUpdates returns True, Login is retried until it
        ''' succeeds; otherwise bLogin stays False and nothing is reinitialised.
        ''' </summary>
        Private Sub UpdateProgram(sender As Object, e As Framework.EventArgs(Of enRANUActionStatus))
            If e.Value = enRANUActionStatus.OK Then
                Try
                    Dim App As CEMApp = CType(BaseApp.Current, CEMApp)
                    Dim bLogin As Boolean = False
                    App.ShowSplashScreen = False
                    Call App.GenerateStats()
                    If App.RunUpdates() Then
                        Do
                            bLogin = App.Login()
                        Loop Until bLogin
                    End If

                    If bLogin Then
                        FormManager.Current.Init(cDockPanel)
                        panUtente.Text = My.Settings.UtenteDS
                        GoHome()
                    End If
                Catch ex As Exception
                    BaseApp.Current.GlobalLogger.Append(ex)
                End Try
            End If
        End Sub

#End Region

#Region "ITaskTarget"

        ''' <summary>
        ''' As an Async Sub, this catches its own exceptions, since none can reach a caller. A Form
        ''' sender lowers DisplaySeverity to debug, and only Info severity shows the error event.
        ''' The blocked reason is set to the prompt during the check and cleared in Finally only if
        ''' it still equals the prompt. A patch found is applied after a Yes answer; otherwise a key
        ''' status at or below CanBeRefreshed runs the other update check.
        ''' </summary>
        Private Async Sub CheckUpdates_Command(sender As Object, e As EventArgs)
            If NdujaCheckStatusAsyncDelegate IsNot Nothing AndAlso BaseApp.Current.TasteSpicy IsNot Nothing AndAlso TypeOf BaseApp.Current.TasteSpicy Is absBaseSpicyGUI Then
                With CType(BaseApp.Current.TasteSpicy, absBaseSpicyGUI)
                    Dim sUpdPrompt As String = BaseApp.GetString("Verifica degli aggiornamenti in corso...")
                    Try
                        .DisplaySeverity = If(TypeOf sender Is Form, enGlobalLoggerSeverity.DBGDebug, enGlobalLoggerSeverity.Info)
                        Dim sta As enNdujaKeyStatus = Await OnNdujaCheckStatusAsync()
                        If .AutoUpdater IsNot Nothing AndAlso Not BaseApp.Current.AutoUpdateServiceBlocked Then
                            BaseApp.Current.AutoUpdateServiceBlockedReason = sUpdPrompt
                            If .AutoUpdater.CheckUpdates Then
                                If Await .AutoUpdater.AskApplyPatchAsync = enMsgBoxResult.Yes Then .AutoUpdater.StartUpdate()
                            ElseIf sta <= enNdujaKeyStatus.CanBeRefreshed AndAlso NdujaCheckUpdatesAsyncDelegate IsNot Nothing Then
                                Await OnNdujaCheckUpdatesAsync()
                            End If
                        End If
                        .RefreshToolStripItem(buBuy)
                    Catch ex As Exception
                        Call BaseApp.Current.EventMan.Generate(322, ex)
                        If .DisplaySeverity = enGlobalLoggerSeverity.Info Then Call BaseApp.Current.EventMan.Display()
                    Finally
                        If BaseApp.Current.AutoUpdateServiceBlockedReason = sUpdPrompt Then BaseApp.Current.AutoUpdateServiceBlockedReason = String.Empty
                    End Try
                End With
            End If
        End Sub

#End Region

    End Class

End Namespace
