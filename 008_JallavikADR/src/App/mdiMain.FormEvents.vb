' Builds and runs the main MDI window. The constructor sets up the update menu and save-all
' aliases, then the indicate, command and dock panel setup, the search box, and the Load and
' FormClosing hooks. Load fills in captions, the global search menu and the form manager's dock
' panel handlers, and ends by calling GoHome and closing the splash screen, even when setup fails.
' FormClosing and FormClosed undo the subscriptions and clear the listener delegates. The updater
' and logger callbacks marshal themselves onto the UI thread through clThreadSafeCalls before they
' touch the status bar.
Imports System.ComponentModel
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.ADR.Core.WinManager
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.AutoUpdater.Core.Enums
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.Nduja.Core
Imports Jallavik.Framework.Nduja.Core.Enums
Imports Jallavik.Framework.Nduja.Core.Interfaces
Imports Jallavik.Framework.UI.FormManager.Events

Namespace App

Partial Public Class mdiMain
	Implements IAutoUpdaterBaseListener
	Implements IAsyncNdujaCheckSupport
	Implements ISupportContextMenuClickAndOpening
	Implements IGlobalLoggerExtendedListener

	' Riferimento ai menu del form
	Protected manEditMenu As Jallavik.Framework.UI.Menu.clEditMenuManager = Nothing

	' Riferimento alla toobar dei menu del form
	Protected custxtSearch As ucCustomPaintTextBox = Nothing

	Protected lisUnsavedCRUDEventsConsumers As List(Of Jallavik.Framework.Data.IDataCRUDEvents) = Nothing

#Region "Costruttori"
	Sub New()

		' Chiamata richiesta da Progettazione.
		InitializeComponent()

		' The update items that InitializeComponent builds, under the names the update menu code reads
		' (the menu layout's items, when there is one, take their place in InitializeCommands).
		mnuHelpCheckUpdate = mnuCheckUpdate
		mnuHelpFolderUpdate = mnuFolderUpdate
		mnuHelpDelUpdate = mnuDelUpdate
		mnuHelpDisableUpdate = mnuDisableUpdate
		' The tool bar's save-all button, under the name the save-all code reads.
		buSaveAll = tbrSaveAll

		' In the designer the constructor stops here, with only the controls and aliases in place,
		' so no settings, theme, commands, dock panel, auto update or event hooks are set up.
		If BaseApp.DesignMode Then
			Exit Sub
		End If

		' Gestione della classe Indicate
		InitializeIndicate()

		' Gestione comandi
		InitializeCommands()

		' Inizializzazione DOCK/WinManager
		InitializeDockPanel()

		' Applico le personalizzazioni al form grafico
		BaseApp.FixDefaultFont(Controls)

		' Bar visibility is read from the user settings, so the choice carries over to the next
		' run.
		barMain.Visible = My.Settings.MostraBarMain
		barStatus.Visible = My.Settings.MostraBarStatus

		If (BaseApp.Current.ThemeMan IsNot Nothing) Then
			' Se la classe gestione dei temi è inizializzata
			Dim v = BaseApp.Current.ThemeMan.Enabled
		End If

		mnuSearchOptions.Font = New Drawing.Font("Marlett", 11.25F, FontStyle.Regular)
		mnuSearchOptions.Width = 42

		mnuSearchAll.Font = barMenu.Font

		' Mono lays a tool strip text box out at its text box's preferred width, which is 0 while it is empty: the
		' search box keeps the width of the window's layout
		txtSearch.TextBox.MinimumSize = New Drawing.Size(CType(New System.ComponentModel.ComponentResourceManager(GetType(mdiMain)).GetObject("txtSearch.Size"), Drawing.Size).Width, 0)

		' FormClosing and Load are attached here rather than with Handles, after the design-mode
		' exit, so neither handler runs in the designer.
		AddHandler Me.FormClosing, AddressOf mdiMain_FormClosing

		' Inizializzazione delle variabili checkonline
		InitializeAutoUpdate()

		AddHandler Me.Load, AddressOf mdiMain_Load

	End Sub

#End Region

#Region "Eventi Form"

	''' <summary>
	''' Gestione del Caricamento Mdi
	''' </summary>
	Private Sub mdiMain_Load(sender As Object, e As EventArgs)

		' This is read before the Try block so that the Finally block can still check
		' EnabledFeatures when an earlier step throws.
		Dim appADR As ADRApp = BaseApp(Of ADRApp).Current

		Try
			' WatchStart opens a timing keyed by the form name, and the WatchElapsed and WatchStop
			' calls in the Finally block report against that same timing.
			BaseApp.Current.GlobalLogger.WatchStart(Name, "Entering event 'mdiMain_Load'.")

			' Sottoscrivo evento di chiusura app
			AddHandler BaseApp.Current.MustCloseCall, AddressOf BaseApp_MustCloseCall

			' Notifica richieste di aggiornamento
			If BaseApp.Current.TasteSpicy IsNot Nothing Then
				' Sottoscrizione alle informazioni dell'Auto updater
				If BaseApp.Current.TasteSpicy.AutoUpdater IsNot Nothing Then
					' The subscription lets the updater call this form back as an
					' IAutoUpdaterBaseListener, and FormClosing removes it with UnSubscribe.
					BaseApp.Current.TasteSpicy.AutoUpdater.Subscribe(Me)
				End If
			End If

			'-------------------------------------------------------
			' Inserisco il NameSpace del file di HELP nel provider
			'-------------------------------------------------------
			hlpProv.HelpNamespace = BaseApp.HelpFile

			Text = BaseApp.Current.WindowsTitle


			'----------------------------------
			' Valorizzazione pulsante del locale
			'----------------------------------
			If BaseApp.Localisation.ToLowerInvariant = "it" Then
				' Only the code "it", in any letter case, selects the Italian image; every other
				' localisation gets the English one.
				buLocale.Image = My.Resources.mnuLocaleITs16
			Else
				buLocale.Image = My.Resources.mnuLocaleENs16
			End If

			'----------------------------------
			' Valorizzo labeò versione precompila
			'----------------------------------
			labADR.Text = appADR.ADRCaption
			labADR.ToolTipText = BaseApp.GetStringFormat("{0}, revisione interna: '{1}'", appADR.ADRCaption, appADR.ADRInternal)

			'----------------------------------
			' Inizializzo il testo guida della casella di ricerca globale
			'----------------------------------
			Dim strCueBanner As String = BaseApp.GetString("Inserisci il testo da cercare")

			' A False result means the native cue banner could not be set. A custom-painted
			' wrapper then draws the same hint as shadow text, so custxtSearch is non-null only in
			' that case.
			If Not cCueBannerEditControlWindowsVista.SetCueBanner(txtSearch.TextBox, strCueBanner) Then
				' CueBannerEdit semplificato
				custxtSearch = New ucCustomPaintTextBox(txtSearch.TextBox)
				custxtSearch.ShadowText = strCueBanner
			End If


			'----------------------------------
			' Attività di inserimento tabelle all'interno della Toolbar della ricerca globale
			'----------------------------------
			If BaseApp.Current.LocaleDataSet.Tables.Contains("SearchTables") Then

				Dim tabSearchOptions As DataTable = BaseApp.Current.LocaleDataSet.Tables("SearchTables")

				' Each SearchTables row adds a checkable item whose Name is "mnuSearchIn" plus the
				' table name, with the table name kept in Tag; for example, table Clienti gives
				' the item mnuSearchInClienti. Items start disabled, and
				' mnuSearchAll_CheckedChanged finds them by that name prefix.
				For Each r As DataRow In tabSearchOptions.Rows

					Dim strTableName As String = r.Field(Of String)("Tabella")
					Dim strDescrTable As String = r.Field(Of String)("TabellaDS")

					Dim mnuSearch As New ToolStripMenuItem(strDescrTable)
					mnuSearch.Name = "mnuSearchIn" & strTableName
					mnuSearch.Tag = strTableName
					mnuSearch.CheckOnClick = True
					mnuSearch.Enabled = False
					mnuSearch.Font = Me.Font

					mnuSearchOptions.DropDownItems.Add(mnuSearch)

				Next

			End If

			priRefreshUpdateMenu()

			' Inizializzazipme base del tasto Buy
			priInitBuyButton()

			' Menu Modifica, menu di debug e barra di navigazione dei menu del designer
			manEditMenu = New Jallavik.Framework.UI.Menu.clEditMenuManager(mnuEdit, barMain)
			mnuViewDebug.Visible = False
			' The result of Init decides visibility, so the navigation bar stays hidden when its
			' Init returns False.
			Navibar.Visible = Navibar.Init

			' Inizializzazione Dock Panel
			cDockPanel.Parent = Me

			' Inizializzazione FormManager
			Dim formMan As FormManager.FormManager = FormManager.FormManager.Current(GetType(WinManager))

			'gestione dock panel di base 
			If appADR.EnabledFeatures.HasFlag(enAppAvailableFeatures.Manager) Then
				' The Manager feature selects the Manager handlers for dock panel init and reset,
				' otherwise the Base ones are used. The load, opened and closed handlers are the
				' same in both cases.
				AddHandler formMan.eInitDockPanel, AddressOf FormManager_eInitDockPanel_Manager
				AddHandler formMan.eResetDockPanel, AddressOf FormManager_eResetDockPanel_Manager

			Else
				AddHandler formMan.eInitDockPanel, AddressOf FormManager_eInitDockPanel_Base
				AddHandler formMan.eResetDockPanel, AddressOf FormManager_eResetDockPanel_Base
			End If

			AddHandler formMan.eLoadDockPanel, AddressOf FormManager_eLoadDockPanel
			AddHandler formMan.eOpenedForm, AddressOf FormManager_eOpenedForm
			AddHandler formMan.eClosedForm, AddressOf FormManager_eClosedForm

			' All handlers have to be attached before this call, because Init raises the events
			' they are bound to.
			formMan.Init(cDockPanel)

		Catch ex As Exception
			' The exception is logged, not rethrown, so the Finally block still sets the indicate
			' page, goes home and closes the splash screen after a failed setup.
			BaseApp.Current.GlobalLogger.Append(ex)

		Finally

			If (appADR.EnabledFeatures.HasFlag(enAppAvailableFeatures.Manager)) Then
				' The Indicate key follows the same Manager feature test that chose the dock panel
				' handlers.
				BaseApp(Of ADRApp).Current.Indicate("HTML_mdiMain_Load_Manager")
			Else
				BaseApp(Of ADRApp).Current.Indicate("HTML_mdiMain_Load_Base")
			End If

			'------------------------------------------------------------------------------------------
			' L'evento formatload di FormMan.Init puo' richiamare Load di varie Viste, e queste possono
			' richiamare GoHome, sovrascrivendo lo stato dell'app dopo un eventuale progress di aggiornamento
			'------------------------------------------------------------------------------------------
			BaseApp.Current.GlobalLogger.WatchElapsed(Name, "Calling 'GoHome()'.")
			GoHome()
			BaseApp.Current.GlobalLogger.WatchElapsed(Name, "Called 'GoHome()'.")

			BaseApp.Current.GlobalLogger.WatchStop(Name, "Exiting event 'mdiMain_Load'.")

			' Se è attiva una splash screen, la chiudo
			SplashScreen.SplashScreen.CloseForm()

		End Try

	End Sub

	''' <summary>
	''' Gestione della chiusura Form
	''' </summary>
	Private Sub mdiMain_FormClosing(sender As Object, e As FormClosingEventArgs)

		Try
			' Teardown runs only when no earlier handler has cancelled the close; a cancelled
			' close leaves the subscriptions and the timer running.
			If Not e.Cancel Then

				' Disabilito eventi
				RemoveHandler BaseApp.Current.MustCloseCall, AddressOf BaseApp_MustCloseCall

				If BaseApp.Current.TasteSpicy IsNot Nothing Then
					If TypeOf BaseApp.Current.TasteSpicy Is absBaseSpicyGUI Then
						' The key status completion event exists only on absBaseSpicyGUI, so the
						' cast is guarded by the TypeOf test.
						RemoveHandler CType(BaseApp.Current.TasteSpicy, absBaseSpicyGUI).CheckOnlineNdujaKeyStatusCompleted, AddressOf TasteNduja_CheckOnlineNdujaKeyStatusCompleted
					End If
					'-------------------------------------------------------------------------------------------------
					' Blocco il Timer dell'Auto Updater        
					'-------------------------------------------------------------------------------------------------
					If BaseApp.Current.TasteSpicy.AutoUpdater IsNot Nothing Then
						BaseApp.Current.TasteSpicy.AutoUpdater.UnSubscribe(Me)
						' A download is paused on close only when the updater reports that updates
						' are available.
						If BaseApp.Current.TasteSpicy.AutoUpdater.UpdatesAvailable Then
							BaseApp.Current.TasteSpicy.AutoUpdater.PauseDownload(True)
						End If
					End If
				End If

				' Blocco il timer del progress bar
				timUpd.Enabled = False

				' Rimuovo informazioni
				FormManager.FormManager.Current.OnResetDockPanel()

			End If

		Catch ex As Exception
			BaseApp.Current.GlobalLogger.Append(ex)
		End Try

	End Sub

	Private Sub mdiMain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

		' Clearing the subscription and the four delegates that the listener methods re-invoke
		' across threads means no late callback reaches the closed form.
		BaseApp.Current.GlobalLogger.UnSubscribe(Me)

		Me.LogClearedDelegate = Nothing
		Me.LogEventTriggeredDelegate = Nothing
		Me.UpdatesAvailableChangedDelegate = Nothing
		Me.UpdatesStateChangedEventDelegate = Nothing

	End Sub

	Private Sub mdiMain_MdiChildActivate(sender As Object, e As EventArgs) Handles Me.MdiChildActivate
		'----------------------------------------------
		' Conservo il merge per le toolstrip dei menu
		'----------------------------------------------
		ReMerge()
	End Sub

#End Region

#Region "Menu contestuale"

#Region "ISupportContextMenuClickAndOpening Support"

#End Region

#End Region

#Region "Textbox Bar Event"

#Region "Search Tab"

	Private Sub txtSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSearch.KeyDown

		' Enter runs the search on the current text, then clears both Text and Tag so the box
		' starts empty; every other key passes through untouched.
		If e.KeyCode = Keys.Enter Then
			'----------------------------------
			' Eseguo la ricerca nella nuova Toolbar Search
			'----------------------------------
			Search(txtSearch.Text)

			'Resetto il risultato del Toolbar Search
			txtSearch.Text = String.Empty
			txtSearch.Tag = String.Empty
		End If

	End Sub

	Private Sub mnuSearchAll_CheckedChanged(sender As Object, e As EventArgs) Handles mnuSearchAll.CheckedChanged
		'----------------------------------
		' Controllo se devo cercare in tutti gli elmenti
		' ed abilito una selezione degli obbligatori
		'----------------------------------
		Dim SearchAll As Boolean = (mnuSearchAll.CheckState = CheckState.Checked)

		' Checked means search in all tables, so the per-table items are disabled; Unchecked or
		' Indeterminate enables them. The name prefix test skips every other drop-down item,
		' mnuSearchAll included.
		For Each menuItem As ToolStripItem In mnuSearchOptions.DropDownItems

			If menuItem.Name.StartsWith("mnuSearchIn") Then
				menuItem.Enabled = Not SearchAll
			End If

		Next

	End Sub

#End Region

#End Region

#Region "StatusBar Event"

#Region "Orologio"

	Private Sub labTime_Click(sender As Object, e As EventArgs) Handles labTime.Click
		OpenNavajoBrowser("http://navajo.fws/home/tools/calendar.html")

	End Sub

	Private Sub timTime_Tick(sender As Object, e As EventArgs) Handles timTime.Tick
		' Each tick shows the date and time in the current culture's default format.
		labTime.Text = Now.ToString
	End Sub

	Private Sub labDemo_Click(sender As Object, e As EventArgs) Handles labDemo.Click
		BaseApp.OpenURL(BaseApp.GetString("https://www.jallavik.com/it"))

	End Sub

#End Region

#End Region
End Class

Partial Public Class mdiMain

#Region "IAutoUpdaterBaseListener"

	''' <summary>
	''' The updater may call this from another thread. In that case the method re-enters itself
	''' through UpdatesStateChangedEventDelegate with the same arguments, and only the UI-thread
	''' pass touches controls.
	''' </summary>
	Private Sub priNotifyUpdatesStateChanged(sender As absAutoUpdater, e As EventArgs(Of enDownloaderState))
		If clThreadSafeCalls.InvokeRequired Then
			clThreadSafeCalls.Invoke(UpdatesStateChangedEventDelegate, sender, e)
		Else
			Try
				If sender.UpdatesAvailable Then

					panProText.ImageScaling = ToolStripItemImageScaling.None
					' A Progress of 42.6 shows "43%" in the text and sets the bar value to 43,
					' because both the format and CInt round it.
					panProText.Text = String.Format("{0:0}%", sender.Progress)
					panProBar.Value = CInt(sender.Progress)

					' Every state shows the updater's 16-pixel state image; Canceled also stops
					' timUpd.
					Select Case e.Value
						Case enDownloaderState.Canceled
							timUpd.Enabled = False
							panProText.Image = sender.StateImage(16)
						Case enDownloaderState.Paused
							panProText.Image = sender.StateImage(16)
						Case enDownloaderState.Preparing, enDownloaderState.Prepared, enDownloaderState.Working, enDownloaderState.Pausing 'Updating
							panProText.Image = sender.StateImage(16)
						Case enDownloaderState.Ended 'Updating
							panProText.Image = sender.StateImage(16)
						Case enDownloaderState.EndedWithError 'Failed to download update zip
							panProText.Image = sender.StateImage(16)
						Case Else
							panProText.Image = sender.StateImage(16)
					End Select

					panProBar.Visible = True
					panProText.Visible = True
				Else
					' When no updates are available, both progress items are hidden, whatever the
					' state.
					panProBar.Visible = False
					panProText.Visible = False
				End If
			Catch ex As Exception
				BaseApp.Current.GlobalLogger.Append(ex)
			End Try
		End If
	End Sub

	''' <summary>
	''' Like the state callback, this re-invokes itself through its delegate when it is called off
	''' the UI thread.
	''' </summary>
	Private Sub priNotifyUpdatesAvailableChanged(sender As absAutoUpdater, e As EventArgs(Of Boolean))
		If clThreadSafeCalls.InvokeRequired Then
			clThreadSafeCalls.Invoke(UpdatesAvailableChangedDelegate, sender, e)
		Else
			Try
				' The same flag both shows the progress items and drives timUpd: True restarts the
				' timer at a 500 ms interval, and False stops it.
				Dim ShowProgressBar As Boolean = (e.Value)
				panProBar.Visible = ShowProgressBar
				panProText.Visible = ShowProgressBar

				If ShowProgressBar Then
					timUpd.Interval = 500
					timUpd.Enabled = ShowProgressBar
				Else
					timUpd.Enabled = ShowProgressBar
				End If

			Catch ex As Exception
				BaseApp.Current.GlobalLogger.Append(ex)

			End Try

		End If
	End Sub

#Region "DownloadZipComplete"


#End Region

#End Region

#Region "ILogger Global Support"

#Region "LogCleared"

	Private Sub priLogCleared(sender As Object, e As EventArgs(Of String))
		If clThreadSafeCalls.InvokeRequired Then
			' The log is cleared through LogClearedDelegate when off the UI thread; on the UI
			' thread the info label is blanked and any error is swallowed.
			clThreadSafeCalls.Invoke(LogClearedDelegate, sender, e)
		Else
			Try
				labInfo.Text = String.Empty
				labInfo.Image = Nothing
			Catch ex As Exception
			End Try

		End If
	End Sub

#End Region

#Region "LogEvent"
	Private Sub priLogEventTriggered(sender As Object, e As ExtendedLogEventArgs)
		If clThreadSafeCalls.InvokeRequired Then
			clThreadSafeCalls.Invoke(LogEventTriggeredDelegate, sender, e)
		Else
			Try
				' Doubling each ampersand makes the status labels show it literally instead of as
				' a mnemonic; for example, "A&B" becomes "A&&B".
				Dim txt As String = e.Text.Replace("&", "&&")

				' An EditPopup target shows the copy image and an Edit target shows the cut image.
				' The label shows the first two words and the tooltip shows the full text, so
				' "Copiati 3 elementi" displays "Copiati 3". Text with fewer than two words hides
				' the label.
				If e.TargetArea.EndsWith("." & enMenuIndex.EditPopup.ToString) Then
					'Sono in un menu, potrebbe essere EditCopy
					Dim txts() As String = txt.Split(" "c)
					If txts IsNot Nothing AndAlso txts.Length >= 2 Then
						labClipboard.Text = txts(0) & " " & txts(1)
						labClipboard.Image = My.Resources.tbrCopys16
						labClipboard.ToolTipText = txt
						labClipboard.Visible = True
					Else
						labClipboard.Visible = False
						labClipboard.Text = String.Empty
						labClipboard.Image = Nothing
						labClipboard.ToolTipText = String.Empty
					End If
				End If

				If e.TargetArea.EndsWith("." & enMenuIndex.Edit.ToString) Then
					'Sono in un menu, potrebbe essere EditCut
					Dim txts() As String = txt.Split(" "c)
					If txts IsNot Nothing AndAlso txts.Length >= 2 Then
						labClipboard.Text = txts(0) & " " & txts(1)
						labClipboard.Image = My.Resources.tbrCuts16
						labClipboard.ToolTipText = txt
						labClipboard.Visible = True
					Else
						labClipboard.Visible = False
						labClipboard.Text = String.Empty
						labClipboard.Image = Nothing
						labClipboard.ToolTipText = String.Empty
					End If
				End If

				' For multi-line text, the first non-empty line replaces the label. Single-line
				' text is inserted at IndexPosition, or appended when the index is negative; for
				' example, label "Saving" with text "..." at -1 becomes "Saving...".
				If txt.Contains(Environment.NewLine) Then
					Dim appo() As String = txt.Split(New String() {Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)
					If appo IsNot Nothing AndAlso appo.Length > 0 Then
						labInfo.Text = appo(0).Replace(Environment.NewLine, String.Empty)
					Else
						labInfo.Text = String.Empty
					End If
				Else
					Dim NewText As String = labInfo.Text

					If e.IndexPosition >= 0 Then
						' An IndexPosition beyond the current label length makes Insert throw, and
						' the empty Catch then leaves the label and its image unchanged.
						NewText = NewText.Insert(e.IndexPosition, txt)
					Else
						NewText &= txt
					End If
					labInfo.Text = NewText
				End If

				' The image tracks the severity of the latest event, even when the text was
				' appended to earlier text.
				labInfo.Image = clGlobalLogger.SeverityPictureSize16(e.Severity)

			Catch ex As Exception
			End Try

		End If
	End Sub
#End Region

#Region "CommandLineCompletedDemo Support"


	Private Sub priMustCloseCall(sender As Object, e As CancelEventArgs)

		Dim appRes As enMsgBoxResult = enMsgBoxResult.Yes

		' The loop repeats while any child remains and the answer is Yes. Each pass generates and
		' displays event 139, and a Yes closes every child; a child that refuses to close brings
		' the question back, and any other answer ends the loop.
		While (MdiChildren.Length > 0 And appRes = enMsgBoxResult.Yes)

			BaseApp.Current.EventMan.Generate(139)

			appRes = BaseApp.Current.EventMan.Display()
			If appRes = enMsgBoxResult.Yes Then

				For Each frm As Form In MdiChildren
					frm.Close()
				Next
			End If

		End While

		' The application close is refused whenever a child is still open. Otherwise the extended
		' logger saver switches to current-session mode and the dock panel is reset.
		e.Cancel = (MdiChildren.Length > 0)

		If Not e.Cancel Then
			Dim saver As clGlobalLoggerSaver = CType(BaseApp.Current, ADRApp).GlobalLoggerSaver
			If saver IsNot Nothing AndAlso TypeOf saver Is clGlobalLoggerSaverExtended Then
				saver.SaverMode = enGlobalLoggerSaverMode.SaverCurrentSessionMode
			End If

			' Rimuovo informazioni
			FormManager.FormManager.Current.OnResetDockPanel()
		End If

	End Sub

#End Region

#End Region
End Class

Partial Public Class mdiMain

#Region "IAsyncNdujaCheckSupport"

	Private Sub priUpdateNdujaState(sender As Object, e As EventArgs(Of enRANUActionStatus))
		' Only an OK status acts: the splash screen is switched off, and when RunUpdates returns
		' True the form manager is reinitialised on the same dock panel and the home view is shown
		' again. Any exception is swallowed.
		If e.Value = enRANUActionStatus.OK Then
			Try
				'Forzamento per quando è finita la RANU
				Dim app As ADRApp = CType(BaseApp.Current, ADRApp)
				app.ShowSplashScreen = False

				If app.RunUpdates() Then

					FormManager.FormManager.Current.Init(cDockPanel)
					GoHome()
				End If

			Catch ex As Exception
			End Try

		End If
	End Sub

#End Region

End Class

End Namespace
