' Builds and wires the main MDI window of the ADR application. The constructor prepares menus,
' bars and the auto-updater and attaches the Load and FormClosing handlers. Load then subscribes
' to application, updater and window-manager events and initialises the dock panel, and its
' Finally block always goes home and closes the splash screen. FormClosing and FormClosed undo
' those subscriptions in reverse. Events from the auto-updater and the global logger may arrive on
' other threads, so each of those handlers first re-invokes itself on the UI thread through a
' stored delegate before touching controls.
Imports System.Drawing
Imports System.Windows.Forms

Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.AutoUpdater.Core.Enums

Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Nduja.Core
Imports Jallavik.Framework.Nduja.Core.Enums
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.SplashScreen
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.CUD
Imports Jallavik.Framework.Data.CUD.Events
Imports Jallavik.Framework.Data.CUD.Core
Imports Jallavik.Framework.Data.Ctx
Imports Jallavik.Framework.Data.Ctx.Core
Imports Jallavik.Framework.Data.Ctx.Core.Events
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log

Imports System.Linq
Imports System.Data
Imports System.ComponentModel
Imports Jallavik.Framework.AutoUpdater
Imports System.Data.Entity.Core

Namespace App
Partial Public Class mdiMain
    Implements IAutoUpdaterBaseListener, ISupportContextMenuClickAndOpening, IGlobalLoggerExtendedListener

#Region "Constructor"

    Public Sub New()

        InitializeComponent()

        ' Everything below needs the running application, so the designer only gets the controls
        ' built by InitializeComponent.
        If Not BaseApp.DesignMode Then

            InitializeIndicate()
            InitializeCommands()
            InitializeDockPanel()

            BaseApp.FixDefaultFont(Me.Controls)

            barMain.Visible = My.Settings.MostraBarMain
            barStatus.Visible = My.Settings.MostraBarStatus

            If Not BaseApp.Current.ThemeMan Is Nothing Then
                If BaseApp.Current.ThemeMan.Enabled Then
                End If
            End If

            ' The options button is given its own font and a fixed width of 42, while the "search
            ' all" item keeps the menu bar's font.
            mnuSearchOptions.Font = New Font("Marlett", 11.25F, FontStyle.Regular)
            mnuSearchOptions.Width = 42
            mnuSearchAll.Font = barMenu.Font

            ' FormClosing and Load are attached by hand rather than with Handles, so they exist
            ' only outside design mode.
            AddHandler FormClosing, AddressOf mdiMain_FormClosing

            InitializeAutoUpdate()

            AddHandler Load, AddressOf mdiMain_Load

        End If

    End Sub

#End Region

#Region "Events"

    Private Sub mdiMain_Load(sender As Object, e As EventArgs)

        Dim _aApp As ADRApp = BaseApp(Of ADRApp).Current ' App corrente.

        ' The Try/Finally makes the home page, the timing log and the splash-screen close run even
        ' when a setup step throws; the exception is only logged.
        Try

            BaseApp.Current.GlobalLogger.WatchStart(Name, "Entering event 'mdiMain_Load'.")

            'Sottoscrivo l'evento di richiesta di una chiusura della applicazione.
            AddHandler BaseApp.Current.MustCloseCall,
                AddressOf BaseApp_MustCloseCall

            If Not BaseApp.Current.TasteSpicy Is Nothing _
                AndAlso Not BaseApp.Current.TasteSpicy.AutoUpdater Is Nothing Then
                ' The updater keeps this form as a listener until FormClosing calls UnSubscribe.
                BaseApp.Current.TasteSpicy.AutoUpdater.Subscribe(Me)
            End If

            ' Cerco la Help
            hlpProv.HelpNamespace = BaseApp.HelpFile

            ' Titolo della finestra

            Me.Text = BaseApp.Current.WindowsTitle

            ' Cerco lo Stato Bandiera
            If BaseApp.Localisation.ToLowerInvariant = "it" Then
                Me.buLocale.Image = My.Resources.mnuLocaleITs16
            Else
                Me.buLocale.Image = My.Resources.mnuLocaleENs16
            End If

            ' ADR in BarStatus
            labADR.Text = _aApp.ADRCaption
            labADR.ToolTipText = BaseApp.GetStringFormat("{0}, revisione interna: '{1}'", _aApp.ADRCaption, _aApp.ADRInternal)

            ' CUE_BANNER Della Textbox di ricerca
            Dim _sCueBanner As String = BaseApp.GetString("Inserisci il testo da cercare")

            ' Test del CUE_BANNER: se non supportato dalla versione di
            '                      Windows corrente allora creo un custom control
            '                      associato alla textbox.
            If Not cCueBannerEditControlWindowsVista.SetCueBanner(txtSearch.TextBox, _sCueBanner) Then
                custxtSearch = New ucCustomPaintTextBox(txtSearch.TextBox)
                custxtSearch.ShadowText = _sCueBanner
            End If

            ' Popola la lista delle tabelle di Ricerca
            If BaseApp.Current.LocaleDataSet.Tables.Contains("SearchTables") Then

                Dim _drTables As DataTable = BaseApp.Current.LocaleDataSet.Tables("SearchTables")

                ' Each row of SearchTables becomes a checkable item showing the TabellaDS text,
                ' with the table name in Tag. The "mnuSearchIn" name prefix is what
                ' mnuSearchAll_CheckedChanged uses to find these items, and they start disabled
                ' until that handler runs.
                For Each _drowTable As DataRow In _drTables.Rows
                    Dim _sTable As String = _drowTable("Tabella").ToString
                    Dim _sTableDS As String = _drowTable("TabellaDS").ToString
                    Dim _mnuItem As New ToolStripMenuItem(_sTableDS)
                    _mnuItem.Name = "mnuSearchIn" & _sTable
                    _mnuItem.Tag = _sTable
                    _mnuItem.CheckOnClick = True
                    _mnuItem.Enabled = False
                    _mnuItem.Font = Me.Font
                    mnuSearchOptions.DropDownItems.Add(_mnuItem)
                Next

            End If

            ' Stato degli Updates
            priRefreshUpdateMenu()

            ' Stato del Buy Button
            priInitBuyButton()

            cDockPanel.Parent = Me

            ' The Manager feature flag picks which pair of init/reset dock-panel handlers is
            ' attached. Every handler is attached before Init, so events raised while the panel is
            ' set up are not missed.
            With FormManager.Current(GetType(Jallavik.ADR.Core.WinManager.WinManager))

                If _aApp.EnabledFeatures.HasFlag(enAppAvailableFeatures.Manager) Then
                    AddHandler .eInitDockPanel, AddressOf FormManager_eInitDockPanel_Manager

                    AddHandler .eResetDockPanel, AddressOf FormManager_eResetDockPanel_Manager
                Else
                    AddHandler .eInitDockPanel, AddressOf FormManager_eInitDockPanel_Base

                    AddHandler .eResetDockPanel, AddressOf FormManager_eResetDockPanel_Base
                End If

                AddHandler .eLoadDockPanel, AddressOf FormManager_eLoadDockPanel

                AddHandler .eOpenedForm, AddressOf FormManager_eOpenedForm
                AddHandler .eClosedForm, AddressOf FormManager_eClosedForm

                .Init(cDockPanel)

            End With

        Catch _exc As Exception

            BaseApp.Current.GlobalLogger.Append(_exc)

        Finally

            If _aApp.EnabledFeatures.HasFlag(enAppAvailableFeatures.Manager) Then
                BaseApp(Of ADRApp).Current.Indicate("HTML_mdiMain_Load_Manager")
            Else
                BaseApp(Of ADRApp).Current.Indicate("HTML_mdiMain_Load_Base")
            End If

            BaseApp.Current.GlobalLogger.WatchElapsed(Name, "Calling 'GoHome()'.")

            GoHome()

            BaseApp.Current.GlobalLogger.WatchElapsed(Name, "Called 'GoHome()'.")
            BaseApp.Current.GlobalLogger.WatchStop(Name, "Exiting event 'mdiMain_Load'.")

            Call Jallavik.Framework.UI.SplashScreen.SplashScreen.CloseForm()

        End Try

    End Sub 'mdiMain_Load

    Private Sub mdiMain_FormClosing(sender As Object, e As FormClosingEventArgs)

        Try

            ' Cleanup runs only if no earlier handler has already cancelled the close, so a
            ' cancelled close leaves every subscription in place.
            If Not e.Cancel Then

                'De-Sottoscrivo l'evento di richiesta di una chiusura della applicazione.
                RemoveHandler BaseApp.Current.MustCloseCall,
                    AddressOf BaseApp_MustCloseCall

                If Not (BaseApp.Current.TasteSpicy Is Nothing) Then
                    ' The key-status handler can only have been attached when TasteSpicy is the
                    ' GUI variant, so it is removed only in that case.
                    If TypeOf BaseApp.Current.TasteSpicy Is absBaseSpicyGUI Then
                        RemoveHandler DirectCast(BaseApp.Current.TasteSpicy, absBaseSpicyGUI).CheckOnlineNdujaKeyStatusCompleted,
                            AddressOf TasteNduja_CheckOnlineNdujaKeyStatusCompleted
                    End If
                    If Not BaseApp.Current.TasteSpicy.AutoUpdater Is Nothing Then
                        BaseApp.Current.TasteSpicy.AutoUpdater.UnSubscribe(Me)

                        ' A download still in progress is paused rather than left running while
                        ' the window closes.
                        If BaseApp.Current.TasteSpicy.AutoUpdater.UpdatesAvailable Then
                            BaseApp.Current.TasteSpicy.AutoUpdater.PauseDownload(True)
                        End If
                    End If
                End If

                timUpd.Enabled = False

                FormManager.Current.OnResetDockPanel()

            End If

        Catch _exc As Exception

            BaseApp.Current.GlobalLogger.Append(_exc)

        End Try

    End Sub 'mdiMain_FormClosing

    Private Sub mdiMain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed

        ' The form stops listening to the global logger, then drops the delegates the cross-thread
        ' handlers re-invoke through.
        BaseApp.Current.GlobalLogger.UnSubscribe(Me)

        LogClearedDelegate = Nothing
        LogEventTriggeredDelegate = Nothing

        UpdatesAvailableChangedDelegate = Nothing
        UpdatesStateChangedEventDelegate = Nothing

    End Sub 'mdiMain_FormClosed

    Private Sub mdiMain_MdiChildActivate(sender As Object, e As EventArgs) Handles Me.MdiChildActivate

        ' A different active child can contribute different menu items, so the menus are merged
        ' again on each activation.
        ReMerge()

    End Sub 'mdiMain_MdiChildActivate

    Private Sub txtSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSearch.KeyDown

        ' Enter runs the search, then clears both the text and Tag so the next search starts
        ' empty.
        If e.KeyCode = Keys.Enter Then
            Search(txtSearch.Text)
            txtSearch.Text = String.Empty
            txtSearch.Tag = String.Empty
        End If

    End Sub 'txtSearch_KeyDown

    Private Sub mnuSearchAll_CheckedChanged(sender As Object, e As EventArgs)

        Dim _bEnable As Boolean

        ' With "search all" checked, every per-table item is disabled. Unchecking it enables them
        ' all again, whatever their individual check state.
        _bEnable = (mnuSearchAll.CheckState = CheckState.Checked)

        For Each _CurrItem As ToolStripItem In mnuSearchOptions.DropDownItems
            If _CurrItem.Name.StartsWith("mnuSearchIn") Then
                _CurrItem.Enabled = Not _bEnable
            End If
        Next

    End Sub


    Private Sub labTime_Click(sender As Object, e As EventArgs)

        ' Apre la pagina Navajo relativa alla festività
        OpenNavajoBrowser("http://docs.example/home/tools/calendar.html")

    End Sub

    Private Sub timTime_Tick(sender As Object, e As EventArgs)

        ' Shows the current date and time in the current culture's default format.
        labTime.Text = Now.ToString

    End Sub

    Private Sub labDemo_Click(sender As Object, e As EventArgs)

        ' The address goes through BaseApp.GetString before it is opened, like the other
        ' user-visible strings.
        BaseApp.OpenURL(BaseApp.GetString("https://www.vendor.example/it"))

    End Sub

#End Region

#Region "AutoUpdater"

    Private Sub AutoUpdater_UpdatesAvailableChanged(sender As absAutoUpdater, e As EventArgs(Of Boolean))

        ' On a worker thread the call is marshalled to the UI thread with the same arguments and
        ' this pass returns, so the code below always runs on the UI thread.
        If clThreadSafeCalls.InvokeRequired Then
            clThreadSafeCalls.Invoke(UpdatesAvailableChangedDelegate, New Object() {sender, e})
            Return
        End If

        Try

            Dim _bAvailable As Boolean = e.Value

            ' Both progress panels follow the availability flag. The timer interval is set to 500
            ' ms only when the timer is switched on.
            panProBar.Visible = _bAvailable
            panProText.Visible = _bAvailable

            If _bAvailable Then
                timUpd.Interval = 500
                timUpd.Enabled = _bAvailable
            Else
                timUpd.Enabled = _bAvailable
            End If

        Catch _exc As Exception

            BaseApp.Current.GlobalLogger.Append(_exc)

        End Try

    End Sub

    Private Sub AutoUpdater_UpdatesStateChanged(sender As absAutoUpdater, e As EventArgs(Of enDownloaderState))

        If clThreadSafeCalls.InvokeRequired Then
            clThreadSafeCalls.Invoke(UpdatesStateChangedEventDelegate, New Object() {sender, e})
            Return
        End If

        Try

            ' Nothing is shown unless the updater reports updates. Text and bar come from
            ' Progress: "{0:0}%" rounds 42.6 to "43%", and CInt rounds halves to even, so 42.5
            ' gives a bar value of 42. A value outside the bar's Minimum..Maximum range makes the
            ' assignment throw, and that exception is logged.
            If sender.UpdatesAvailable Then

                panProText.Text = String.Format("{0:0}%", sender.Progress)
                panProBar.Value = CInt(sender.Progress)

                Select Case e.Value
                    ' Ended is the only state that also stops the timer; every state refreshes the
                    ' 16-pixel state image.
                    Case enDownloaderState.Ended
                        panProText.Image = sender.StateImage(16)
                        timUpd.Enabled = False
                    Case enDownloaderState.EndedWithError
                        panProText.Image = sender.StateImage(16)
                    Case enDownloaderState.NeedToPrepare, enDownloaderState.Checking, enDownloaderState.Available, enDownloaderState.Starting
                        panProText.Image = sender.StateImage(16)
                    Case enDownloaderState.Paused
                        panProText.Image = sender.StateImage(16)
                    Case enDownloaderState.Working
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

        Catch _exc As Exception

            BaseApp.Current.GlobalLogger.Append(_exc)

        End Try

    End Sub

#End Region

#Region "GlobalLogger"

    Private Sub GlobalLogger_LogCleared(sender As Object, e As EventArgs(Of String))

        If clThreadSafeCalls.InvokeRequired Then
            clThreadSafeCalls.Invoke(LogClearedDelegate, New Object() {sender, e})
            Return
        End If

        Try

            ' A cleared log empties the status text and its severity icon.
            labInfo.Text = String.Empty
            labInfo.Image = Nothing

        Catch _exc As Exception

        End Try

    End Sub

    Private Sub GlobalLogger_LogEventTriggered(sender As Object, e As ExtendedLogEventArgs)

        If clThreadSafeCalls.InvokeRequired Then
            clThreadSafeCalls.Invoke(LogEventTriggeredDelegate, New Object() {sender, e})
            Return
        End If

        Try

            ' ToolStrip text treats a single "&" as a mnemonic marker, so it is doubled to show
            ' literally.
            Dim _sText As String = e.Text.Replace("&", "&&")

            ' A target area ending in ".Copy" or ".Cut" updates the clipboard label with the
            ' message's first two words, for example "Copiati 3 record" shows "Copiati 3" with the
            ' full text as tooltip. A message with fewer than two words hides the label and clears
            ' it.
            If e.TargetArea.EndsWith("." & enMenuIndex.Copy.ToString) Then
                Dim _aCopyWords As String() = _sText.Split(" "c)
                If _aCopyWords IsNot Nothing AndAlso _aCopyWords.Length >= 2 Then
                    labClipboard.Text = _aCopyWords(0) & " " & _aCopyWords(1)
                    labClipboard.Image = My.Resources.tbrCopys16
                    labClipboard.ToolTipText = _sText
                    labClipboard.Visible = True
                Else
                    labClipboard.Visible = False
                    labClipboard.Text = String.Empty
                    labClipboard.Image = Nothing
                    labClipboard.ToolTipText = String.Empty
                End If
            End If

            If e.TargetArea.EndsWith("." & enMenuIndex.Cut.ToString) Then
                Dim _aCutWords As String() = _sText.Split(" "c)
                If _aCutWords IsNot Nothing AndAlso _aCutWords.Length >= 2 Then
                    labClipboard.Text = _aCutWords(0) & " " & _aCutWords(1)
                    labClipboard.Image = My.Resources.tbrCuts16
                    labClipboard.ToolTipText = _sText
                    labClipboard.Visible = True
                Else
                    labClipboard.Visible = False
                    labClipboard.Text = String.Empty
                    labClipboard.Image = Nothing
                    labClipboard.ToolTipText = String.Empty
                End If
            End If

            If _sText.Contains(Environment.NewLine) Then
                ' A multi-line message replaces the label text with its first line, while a
                ' single-line message is merged into the text already shown.
                Dim _aLines As String() = _sText.Split(CType(Environment.NewLine, Char()), StringSplitOptions.RemoveEmptyEntries)
                If _aLines IsNot Nothing AndAlso _aLines.Length > 0 Then
                    labInfo.Text = _aLines(0).Replace(Environment.NewLine, String.Empty)
                Else
                    labInfo.Text = String.Empty
                End If
            Else
                Dim _sInfo As String = labInfo.Text
                ' A non-negative IndexPosition inserts the text at that position in the current
                ' label text, and a negative one appends it. An index past the end makes Insert
                ' throw, and the label is left unchanged.
                If e.IndexPosition >= 0 Then
                    _sInfo = _sInfo.Insert(e.IndexPosition, _sText)
                Else
                    _sInfo &= _sText
                End If
                labInfo.Text = _sInfo
            End If

            ' The icon always follows the severity of the latest message, whichever branch set the
            ' text.
            labInfo.Image = clGlobalLogger.SeverityPictureSize16(e.Severity)

        Catch _exc As Exception

        End Try

    End Sub

#End Region

#Region "App"

    Private Sub BaseApp_MustCloseCall(sender As Object, e As CancelEventArgs)

        Dim _eResult As enMsgBoxResult = enMsgBoxResult.Yes

        ' The prompt repeats while children remain open and the user keeps answering Yes. A child
        ' that refuses to close survives the loop and triggers another prompt; any other answer
        ' stops asking.
        While MdiChildren.Length > 0 And _eResult = enMsgBoxResult.Yes
            BaseApp.Current.EventMan.Generate(139)
            _eResult = BaseApp.Current.EventMan.Display()
            If _eResult = enMsgBoxResult.Yes Then
                For Each _frmChild As Form In MdiChildren
                    _frmChild.Close()
                Next
            End If
        End While

        ' The application close is cancelled exactly when at least one child window is still open.
        e.Cancel = MdiChildren.Length > 0

        If Not e.Cancel Then
            Dim _glSaver As clGlobalLoggerSaver = DirectCast(BaseApp.Current, ADRApp).GlobalLoggerSaver
            ' Only the extended saver has its mode set to None before the dock panel is reset.
            If _glSaver IsNot Nothing AndAlso TypeOf _glSaver Is clGlobalLoggerSaverExtended Then
                _glSaver.SaverMode = enGlobalLoggerSaverMode.None
            End If
            FormManager.Current.OnResetDockPanel()
        End If

    End Sub

    Private Sub RANU_ActionStatusChanged(sender As Object, e As EventArgs(Of enRANUActionStatus))

        ' Only the Completed status acts. A True result from RunUpdates rebuilds the dock panel
        ' and goes home without the splash screen, and exceptions are logged.
        If e.Value = enRANUActionStatus.OK Then
            Try
                Dim _aApp As ADRApp = DirectCast(BaseApp.Current, ADRApp)
                ' The splash screen is switched off first, so a successful RunUpdates rebuilds the
                ' dock panel on the existing window.
                _aApp.ShowSplashScreen = False
                If _aApp.RunUpdates() Then
                    FormManager.Current.Init(cDockPanel)
                    GoHome()
                End If
            Catch _exc As Exception
                BaseApp.Current.GlobalLogger.Append(_exc)
            End Try
        End If

    End Sub

#End Region

End Class 'mdiMain
End Namespace
