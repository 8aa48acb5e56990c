' Partial class of the main MDI window. The constructor prepares indicators, commands and the dock
' panel. Load wires the application's close request, the auto-updater events and the form-manager
' dock events, and builds the search-scope menu; its Finally block then shows the home page and
' closes the splash screen even if loading failed. FormClosing removes those subscriptions, pauses
' and disposes the auto-updater when updates are pending, and resets the dock panel. Logger
' callbacks are marshalled to the UI thread before they touch the status-bar labels, and the buy
' button asks the licence object whether it should stay visible.
Imports Jallavik.ADR.App
Imports Jallavik.ADR.Core.Log
Imports Jallavik.ADR.Core.WinManager
Imports Jallavik.Framework
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Commands
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.Nduja
Imports Jallavik.Framework.UI.Sharp
Imports Jallavik.Framework.UI.SplashScreen
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms


Namespace App
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class mdiMain : Inherits System.Windows.Forms.Form : Implements ISupportContextMenuClickAndOpening, IGlobalLoggerExtendedListener

#Region "Private declarations"

#End Region

#Region "Avvio"
    Public Sub New()

        InitializeComponent()

        ' Settings, resources and the running application are used only outside design mode, so in
        ' the form designer only InitializeComponent runs.
        If (BaseApp.DesignMode = False) Then
            Me.InitializeIndicate()
            Me.InitializeCommands()
            Me.InitializeDockPanel()

            BaseApp.FixDefaultFont(Me.Controls)

            ' The two bars take their visibility from user settings each time the form is
            ' constructed.
            Me.barMain.Visible = My.Settings.MostraBarMain
            Me.barStatus.Visible = My.Settings.MostraBarStatus

            If (BaseApp.Current.ThemeMan IsNot Nothing) Then
                If (BaseApp.Current.ThemeMan.Enabled = True) Then
                End If
            End If

            ' Marlett is a symbol font, so mnuSearchOptions is drawn as a narrow glyph button of
            ' fixed width 42, while mnuSearchAll keeps the menu-bar font.
            Me.mnuSearchOptions.Font = New Font("Marlett", 11.25!, FontStyle.Regular)
            Me.mnuSearchOptions.Width = 42
            Me.mnuSearchAll.Font = Me.barMenu.Font
        End If

    End Sub

    Private Sub mdiMain_Load( _
        sender As System.Object, _
        e As System.EventArgs _
        ) _
        Handles MyBase.Load

        ' cApp is read before the Try so that the Finally block can still check the enabled
        ' features when the body throws.
        Dim cApp As ADRApp = BaseApp(Of ADRApp).Current
        Try
            ' WatchStart is paired with the WatchElapsed and WatchStop calls in Finally to time
            ' the whole load.
            BaseApp.Current.GlobalLogger.WatchStart( _
                Me.Name, _
                "Entering event 'mdiMain_Load'." _
                )

            ' This subscription is removed again in FormClosing; the comment there explains that
            ' without removal the form stops closing after the first time.
            AddHandler BaseApp.Current.MustCloseCall, AddressOf Me.priMustCloseCall

            ' The taste object and its auto-updater may each be absent, so the updater handlers
            ' are attached only when both exist.
            If (BaseApp.Current.TasteSpicy IsNot Nothing) _
                AndAlso (BaseApp.Current.TasteSpicy.AutoUpdater _
                IsNot Nothing) Then

                AddHandler BaseApp.Current.TasteSpicy.AutoUpdater.
                    UpdatesAvailableChanged, AddressOf Me.AutoUpdater_UpdatesAvailableChanged

                AddHandler BaseApp.Current.TasteSpicy.AutoUpdater.
                    StateChanged, AddressOf Me.AutoUpdater_StateChanged

                ' The changed event only reports later changes, so updates that are already
                ' available at load time are shown at once.
                If (BaseApp.Current.TasteSpicy.AutoUpdater.
                    UpdatesAvailable = True) Then

                    RefreshUpdatesAvailable( _
                        BaseApp.Current.TasteSpicy.AutoUpdater _
                        )
                End If
            End If

            hlpProv.HelpNamespace = BaseApp.HelpFile

            Me.Text = BaseApp.Current.WindowsTitle

            ' The comparison ignores case, and any localisation other than "it" gets the English
            ' locale icon.
            If (BaseApp.Localisation.ToLowerInvariant = "it") Then
                Me.buLocale.Image = My.Resources.mnuLocaleITs16
            Else
                Me.buLocale.Image = My.Resources.mnuLocaleENs16
            End If


            labADR.Text = cApp.ADRCaption()
            labADR.ToolTipText = BaseApp.GetStringFormat( _
                "{0}, revisione interna: '{1}'", _
                cApp.ADRCaption(), _
                cApp.ADRInternal() _
                )
            Dim sSearch As String = _
                BaseApp.GetString("Inserisci il testo da cercare")
            ' When SetCueBanner returns False, a custom-painted wrapper draws the placeholder text
            ' instead, so custxtSearch exists only in that case.
            If (cCueBannerEditControlWindowsVista. _
                SetCueBanner(Me.txtSearch.TextBox, sSearch) = False) Then
                custxtSearch = New ucCustomPaintTextBox(Me.txtSearch.TextBox)
                custxtSearch.ShadowText = sSearch
            End If

            ' The SearchTables table is optional; without it the options menu keeps only its
            ' designer items.
            If (BaseApp.Current.LocaleDataSet.Tables.Contains( _
                "SearchTables") = True) Then
                Dim dsTables As DataTable = _
                    BaseApp.Current.LocaleDataSet.Tables("SearchTables")
                Dim vDataRowTab As DataRow
                For Each vDataRowTab In dsTables.Rows

                    ' Tabella supplies the item's name suffix and its Tag, and TabellaDS supplies
                    ' the text the user sees.
                    Dim sTable As String = vDataRowTab("Tabella").ToString
                    Dim sDsTable As String = vDataRowTab("TabellaDS").ToString
                    Dim newMenuItem As New _
                        ToolStripMenuItem( _
                            sDsTable _
                            )

                    ' mnuSearchAll_CheckedChanged finds these items by the mnuSearchIn prefix in
                    ' order to enable or disable them.
                    newMenuItem.Name = "mnuSearchIn" & sTable
                    newMenuItem.Tag = sTable
                    newMenuItem.CheckOnClick = True
                    ' Items start disabled, and mnuSearchAll_CheckedChanged drives their enabled
                    ' state afterwards.
                    newMenuItem.Enabled = False
                    newMenuItem.Font = Me.Font
                    mnuSearchOptions.DropDownItems.Add(newMenuItem)

                Next
            End If

            Me.priRefreshUpdateMenu()
            Me.priInitBuyButton()

            ' The dock panel is parented to this form before formMan.Init receives it.
            Me.cDockPanel.Parent = Me

            Dim formMan As FormManager = FormManager.Current(GetType(WinManager))
            ' The Manager feature flag picks which init and reset handlers are used; the load,
            ' open and close handlers are the same for both.
            If (cApp.EnabledFeatures.HasFlag(enAppAvailableFeatures.Manager)) Then
                AddHandler formMan.eInitDockPanel, AddressOf FormManager_eInitDockPanel_Manager
                AddHandler formMan.eResetDockPanel, AddressOf FormManager_eResetDockPanel_Manager
            Else
                AddHandler formMan.eInitDockPanel, AddressOf FormManager_eInitDockPanel_Base
                AddHandler formMan.eResetDockPanel, AddressOf FormManager_eResetDockPanel_Base
            End If
            AddHandler formMan.eLoadDockPanel, AddressOf FormManager_eLoadDockPanel
            AddHandler formMan.eOpenedForm, AddressOf FormManager_eOpenedForm
            AddHandler formMan.eClosedForm, AddressOf FormManager_eClosedForm

            ' All handlers are attached before Init, so no dock event it raises is missed.
            formMan.Init(Me.cDockPanel)


        Catch ex As Exception

            ' The exception is logged and not rethrown, so the Finally block still completes
            ' startup.
            BaseApp.Current.GlobalLogger.Append(ex)

        Finally

            ' The indicate key follows the same Manager flag used to choose the handlers above.
            If (cApp.EnabledFeatures.HasFlag(enAppAvailableFeatures.Manager)) Then
                BaseApp(Of ADRApp).Current.Indicate("HTML_mdiMain_Load_Manager")
            Else
                BaseApp(Of ADRApp).Current.Indicate("HTML_mdiMain_Load_Base")
            End If

            BaseApp.Current.GlobalLogger.WatchElapsed( _
                Me.Name, _
                "Calling 'GoHome()'." _
                )

            ' GoHome runs even after a failed load, with elapsed-time marks written before and
            ' after it.
            Me.GoHome()

            BaseApp.Current.GlobalLogger.WatchElapsed( _
                Me.Name, _
                "Called 'GoHome()'." _
                )

            BaseApp.Current.GlobalLogger.WatchStop( _
                Me.Name, _
                "Exiting event 'mdiMain_Load'." _
                )

            ' The splash screen is closed last, after the home view is shown.
            SplashScreen.CloseForm()

        End Try

    End Sub


    Private Sub mdiMain_FormClosing( _
        sender As System.Object, _
        e As System.Windows.Forms.FormClosingEventArgs _
        ) _
        Handles MyBase.FormClosing

        Try

            ' Teardown runs only when the close was not cancelled earlier, so a cancelled close
            ' keeps every subscription.
            If (e.Cancel = False) Then
                ' I&& necessario smontare l&& handler, altrimenti
                ' dopo la prima volta che compare questo handler
                ' la maschera non viene piu&& smontata alla chiusura.
                RemoveHandler BaseApp.Current.MustCloseCall, AddressOf Me.priMustCloseCall

                If (BaseApp.Current.TasteSpicy IsNot Nothing) Then

                    ' Only a clNdujaGUI exposes CheckOnlineNdujaKeyStatusCompleted, so the type is
                    ' tested before the handler is removed.
                    If (TypeOf BaseApp.Current.TasteSpicy Is clNdujaGUI) Then

                        RemoveHandler CType( _
                            BaseApp.Current.TasteSpicy, clNdujaGUI _
                            ).CheckOnlineNdujaKeyStatusCompleted, _
                            AddressOf Me.TasteNduja_CheckOnlineNdujaKeyStatusCompleted
                    End If


                    If (BaseApp.Current.TasteSpicy.AutoUpdater _
                        IsNot Nothing) Then

                        RemoveHandler BaseApp.Current.TasteSpicy. _
                            AutoUpdater.UpdatesAvailableChanged, _
                            AddressOf Me.AutoUpdater_UpdatesAvailableChanged

                        RemoveHandler BaseApp.Current.TasteSpicy. _
                            AutoUpdater.StateChanged, _
                            AddressOf Me.AutoUpdater_StateChanged

                        ' The updater is paused and disposed only when updates are available;
                        ' otherwise only its two handlers are removed.
                        If (BaseApp.Current.TasteSpicy.AutoUpdater. _
                            UpdatesAvailable = True) Then

                            ' BLOCCHIAMO UPDATE DOWNLOAD IN CORSO
                            Framework.App.BaseApp.Current.TasteSpicy.AutoUpdater.PauseDownload(True)

                            ' SMONTHIAMO AUTOUPDATER
                            If (TypeOf BaseApp.Current.TasteSpicy.AutoUpdater Is IDisposable) Then
                                ' Dispose is called only when the updater implements IDisposable.
                                DirectCast(BaseApp.Current.TasteSpicy.AutoUpdater, IDisposable).Dispose()
                            End If

                        End If
                    End If
                End If

                Me.timUpd.Enabled = False

                FormManager.Current.OnResetDockPanel()

                ' After unsubscribing, log callbacks no longer reach this form's labels.
                BaseApp.Current.GlobalLogger.UnSubscribe(Me)
            End If


        Catch ex As Exception

            BaseApp.Current.GlobalLogger.Append(ex)

        End Try

    End Sub

    Private Sub mdiMain_MdiChildActivate( _
        sender As Object, _
        e As System.EventArgs _
        ) _
        Handles MyBase.MdiChildActivate

        Me.ReMerge()

    End Sub

#End Region
#Region "Button buy of the applicatgion in different languagess"

    Private Sub buBuy_Click( _
      sender As Object, _
      e As System.EventArgs _
      ) _
      Handles buBuy.Click

        ' Only a clNdujaGUI drives the buy flow; when the taste object is of another type or
        ' missing, the click does nothing.
        If (BaseApp.Current.TasteSpicy IsNot Nothing) AndAlso _
             (TypeOf BaseApp.Current.TasteSpicy Is clNdujaGUI) Then

            Dim ndujag As clNdujaGUI = DirectCast( _
                BaseApp.Current.TasteSpicy, clNdujaGUI)

            ndujag.ForceAdvice = True
            ' In demo mode the button stays visible only while IsDemo is still True after
            ' CheckActivation. Otherwise, when ShowAdvice returns False, the activation wizard
            ' runs and the button is hidden if the wizard returns True.
            If ndujag.IsDemo = True Then
                ndujag.CheckActivation()
                Me.buBuy.Visible = ndujag.IsDemo
            Else
                If (ndujag.ShowAdvice() = False) Then

                    Me.buBuy.Visible = Not ndujag.ActivationWizard()

                End If
            End If

        End If

    End Sub

#End Region
#Region "txtSearch Events"

    Private Sub txtSearch_KeyDown( _
            sender As Object, _
            e As System.Windows.Forms.KeyEventArgs _
            ) Handles txtSearch.KeyDown

        ' Only Enter starts a search; then both Text and Tag are cleared so the next entry starts
        ' empty.
        If (e.KeyCode = Keys.Enter) Then
            Me.Search(Me.txtSearch.Text)
            Me.txtSearch.Text = String.Empty
            Me.txtSearch.Tag = String.Empty
        End If

    End Sub

    Private Sub mnuSearchAll_CheckedChanged( _
            sender As Object, _
            e As System.EventArgs _
            ) Handles mnuSearchAll.CheckedChanged

        ' Indeterminate counts as not checked. Checking disables every mnuSearchIn item,
        ' unchecking enables them, and other items keep their state.
        Dim boAll As Boolean = _
            (Me.mnuSearchAll.CheckState = _
            CheckState.Checked)

        For Each vMenuItem As ToolStripItem In _
            Me.mnuSearchOptions.DropDownItems
            If (vMenuItem.Name.StartsWith("mnuSearchIn") = True) Then
                vMenuItem.Enabled = Not boAll
            End If
        Next

    End Sub
#End Region
#Region "Orologio"

    Private Sub labTime_Click(sender As Object, e As EventArgs) Handles labTime.Click

        Me.OpenNavajoBrowser("http://tools.example/home/tools/calendar.html")

    End Sub

    Private Sub timTime_Tick( _
            sender As System.Object, _
            e As System.EventArgs _
            ) Handles timTime.Tick

        ' Each tick shows the local date and time in the current culture's default format.
        Me.labTime.Text = Now.ToString

    End Sub

    Private Sub labDemo_Click(sender As Object, e As EventArgs)
        ' The address goes through GetString, so a localisation table can supply a different
        ' target.
        BaseApp.OpenURL( _
            BaseApp.GetString( _
            "https://www.jallavik.com/it" _
            ))
    End Sub

#End Region
#Region "LOGGGER"
    Private Sub LogClearedDelegate( _
        ByVal sender As Object,
        ByVal e As EventArgs(Of String) _
        ) Implements IGlobalLoggerExtendedListener.LogCleared

        ' When called off the UI thread, the handler re-invokes itself through clThreadSafeCalls
        ' and does the work in that second call.
        If (clThreadSafeCalls.InvokeRequired = True) Then
            clThreadSafeCalls.Invoke( _
                New EventHandler(Of EventArgs(Of String))(AddressOf Me.LogClearedDelegate), _
                sender, _
                e _
                )
        Else
            ' Failures while clearing the labels are swallowed.
            Try

                Me.labInfo.Text = String.Empty
                Me.labInfo.Image = Nothing

            Catch ex As Exception

            End Try
        End If

    End Sub

    Private Sub LogEventTriggeredDelegate( _
    ByVal sender As Object,
    ByVal e As ExtendedLogEventArgs _
    ) Implements IGlobalLoggerExtendedListener.LogEventTriggered

        ' Same self re-invocation as LogClearedDelegate; the Return keeps the off-thread call from
        ' touching the controls.
        If (clThreadSafeCalls.InvokeRequired = True) Then
            clThreadSafeCalls.Invoke( _
                New EventHandler(Of ExtendedLogEventArgs)(AddressOf Me.LogEventTriggeredDelegate), _
                sender, _
                e _
                )
            Return
        End If

        Try

            ' Ampersands are doubled so ToolStrip labels show them literally instead of treating
            ' them as mnemonic markers.
            Dim sText As String = e.Text.Replace( _
                "&", "&&"
                )

            ' For a Copy target the label shows the first two space-separated words, with the full
            ' text as tooltip; for example "Copied 3 rows" shows "Copied 3". Text with fewer than
            ' two words hides the label.
            If (e.TargetArea.EndsWith("." & _
                enMenuIndex.Copy.ToString) = True) Then
                Dim token() As String = _
                    sText.Split( _
                    New Char() {" "c} _
                    )
                If (token IsNot Nothing AndAlso _
                    token.Length >= 2) Then
                    Me.labClipboard.Text = _
                        token(0) & " " & token(1)
                    Me.labClipboard.Image = My.Resources.tbrCopys16
                    Me.labClipboard.ToolTipText = sText
                    Me.labClipboard.Visible = True
                Else
                    Me.labClipboard.Visible = False
                    Me.labClipboard.Text = String.Empty
                    Me.labClipboard.Image = Nothing
                    Me.labClipboard.ToolTipText = String.Empty
                End If
            End If

            ' A Cut target does the same with the cut icon.
            If (e.TargetArea.EndsWith("." & _
                enMenuIndex.Cut.ToString) = True) Then
                Dim token() As String = _
                    sText.Split( _
                    New Char() {" "c} _
                    )
                If (token IsNot Nothing AndAlso _
                    token.Length >= 2) Then
                    Me.labClipboard.Text = _
                        token(0) & " " & token(1)
                    Me.labClipboard.Image = My.Resources.tbrCuts16
                    Me.labClipboard.ToolTipText = sText
                    Me.labClipboard.Visible = True
                Else
                    Me.labClipboard.Visible = False
                    Me.labClipboard.Text = String.Empty
                    Me.labClipboard.Image = Nothing
                    Me.labClipboard.ToolTipText = String.Empty
                End If
            End If

            ' Multi-line text replaces labInfo with its first line only; for example "Saving"
            ' followed by a newline and "done" shows "Saving".
            If (sText.Contains(Environment.NewLine) = True) Then

                ' PRENDO SOLO PRIMA RIGA
                Dim token() As String = _
                    sText.Split( _
                    Environment.NewLine.ToCharArray, _
                    2, _
                    StringSplitOptions.RemoveEmptyEntries
                    )

                If (token IsNot Nothing AndAlso _
                    token.Length > 0) Then

                    Me.labInfo.Text = _
                        token(0).Replace( _
                        Environment.NewLine, _
                        String.Empty
                        )

                Else

                    Me.labInfo.Text = String.Empty

                End If
            Else

                ' Single-line text builds on the current label: it is inserted at IndexPosition
                ' when that is non-negative, otherwise appended. For example, "Load" plus "ing"
                ' with -1 gives "Loading". An IndexPosition past the end makes Insert throw; the
                ' Catch swallows it, leaving text and icon unchanged.
                Dim sLast As String = _
                    Me.labInfo.Text

                If (e.IndexPosition >= 0) Then
                    sLast = sLast.Insert(e.IndexPosition, sText)
                Else
                    sLast &= sText
                End If

                Me.labInfo.Text = sLast

            End If

            ' The icon follows the severity of the latest event that was handled.
            Me.labInfo.Image = _
                clGlobalLogger.SeverityPictureSize16(e.Severity)

        Catch ex As Exception

        End Try

    End Sub
#End Region
#Region "manageclosing"

    ''' <summary>
    ''' Handles the application's MustCloseCall and reports through e.Cancel whether shutdown may go
    ''' on.
    ''' </summary>
    Private Sub priMustCloseCall( _
        ByVal sender As Object,
        ByVal e As ComponentModel.CancelEventArgs _
        )

        Dim enRes As enMsgBoxResult = _
            enMsgBoxResult.Yes

        ' while ci sono msg box con Yes si prosegue
        ' oltre una per volta per poter consentire di chiudere 
        ' selettivamente, ed appena compare una che
        ' non sia yes si abortisce.

        While (Me.MdiChildren.Length > 0) And _
            (enRes = enMsgBoxResult.Yes)

            ' Each round shows event message 139 and reads the answer from Display. Yes closes
            ' every current child; any other answer ends the loop. Children that refuse to close
            ' cause another round.
            BaseApp.Current.EventMan.Generate(139)
            enRes = BaseApp.Current.EventMan.Display

            If (enRes = enMsgBoxResult.Yes) Then

                For Each childMdi As Form In Me.MdiChildren

                    childMdi.Close()

                Next
            End If

        End While


        ' se ci sono ancora mdi children esce a false e nn chiude!
        e.Cancel = (Me.MdiChildren.Length > 0)

        ' SEgnala che il sistema è in chiusura e i metodi di logging verso il DB non devono 
        ' fare più nulla.
        If Not e.Cancel Then
            ' The database log saver is disabled only when shutdown goes ahead, so no more log
            ' writes reach the database.
            Dim vSaver As clGlobalLoggerSaver = _
                        DirectCast(BaseApp.Current,
                        ADRApp). _
                        GlobalLoggerSaver
            ' A saver that is not clGlobalLoggerSaverExtended keeps its mode.
            If Not vSaver Is Nothing AndAlso
                TypeOf vSaver Is clGlobalLoggerSaverExtended Then
                vSaver.SaverMode = enGlobalLoggerSaverMode.Disabled
            End If

            FormManager.Current.OnResetDockPanel()
        End If

    End Sub

#End Region
#Region "updater"

    Private Sub RANUCheckActivity( _
    sender As System.Object, _
    e As EventArgs(Of enRANUActionStatus) _
    )

        ' Only an OK status does anything, and exceptions in this block are ignored.
        If (e.Value = enRANUActionStatus.OK) Then
            Try

                Dim appADR As ADRApp = _
                    CType(BaseApp.Current, ADRApp)

                appADR.ShowSplashScreen = False

                ' When RunUpdates returns True, the dock panel is initialised again and the home
                ' view is shown again.
                If (appADR.RunUpdates = True) Then

                    ' SBLOCCHIAMO DOCK PANEL DISABILITATO IN PRECEDENTE
                    ' CALL OPERAZIONE DI UPDATE
                    FormManager.Current.Init(Me.cDockPanel)

                    Me.GoHome()

                End If

            Catch ex As Exception
            End Try
        End If

    End Sub


#End Region
End Class
End Namespace
