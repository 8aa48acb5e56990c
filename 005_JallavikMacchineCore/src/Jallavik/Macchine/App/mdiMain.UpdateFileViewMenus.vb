' Drives the main MDI window's menus and toolbar buttons for the auto-update service, the
' purchase/activation button, file operations (save, database backup and restore, import and
' export, print setup), view options (panels, bars, themes, tooltip detail) and language. Update
' state comes from Framework.App.BaseApp.Current.TasteSpicy.AutoUpdater and reaches the status
' panels through two listener delegates that InitializeAutoUpdate stores in backing fields;
' timUpd_Tick pushes the current downloader state through them. The "check updates" click is wired
' one of two ways: to mnuCheckUpdate_Click by priRefreshUpdateMenu, or to CheckUpdates_Command by
' the NdujaCheckUpdatesAsyncDelegate setter once an async delegate is set. Import commands close
' open documents first, and successful imports ask FormManager to reload forms.
Imports Jallavik.Macchine.Core
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.IO
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.AutoUpdater.Core.Enums
Imports Jallavik.Framework.AutoUpdater.Core.Events
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Nduja.Core
Imports Jallavik.Framework.Nduja.Core.Enums
Imports Jallavik.Framework.Nduja.Core.Events
Imports Jallavik.Framework.Nduja.Core.Interfaces
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.EasyRender
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.FormManager.Enums
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.Users

Namespace Global.Jallavik.Macchine.App
    Partial Public Class mdiMain
        Inherits System.Windows.Forms.Form
        Implements IAutoUpdaterBaseListener, IAsyncNdujaCheckSupport, IGlobalLoggerExtendedListener, Framework.Core.Time.Scheduler.Interfaces.ITaskTarget


        ''' <summary>
        ''' Aggiorna il menu dell'aggiornatore automatico del menu dell'MDI Main
        ''' </summary>
        Private Sub priRefreshUpdateMenu()
            ' Staccare l'evento della modalità asincrona
            RemoveHandler Me.mnuCheckUpdate.Click, AddressOf Me.mnuCheckUpdate_Click

            ' Sappiamo se il servizio di aggiornamento è stato bloccato
            Dim lstrBlockReason As String

            ' The service counts as unavailable when it is blocked or when either the spicy object
            ' or its AutoUpdater is missing; in that case every update item is disabled.
            If (Framework.App.BaseApp.Current.AutoUpdateServiceBlocked OrElse
                Framework.App.BaseApp.Current.TasteSpicy Is Nothing OrElse
                Framework.App.BaseApp.Current.TasteSpicy.AutoUpdater Is Nothing) Then
                lstrBlockReason = Framework.App.BaseApp.Current.AutoUpdateServiceBlockedReason

                Me.mnuCheckUpdate.Enabled = False
                ' The disabled check item doubles as the explanation: it shows the block reason,
                ' or a localized hint when the reason is null or empty.
                Me.mnuCheckUpdate.Text =
                    If(String.IsNullOrEmpty(lstrBlockReason),
                       Framework.App.BaseApp.GetString(
                            "Se hai attivato da poco, riavvia il software per abilitare gli aggiornamenti"),
                       lstrBlockReason)

                ' These items are disabled here and in the Else branch only when the service is
                ' turned off. Their click handlers still check the same conditions themselves.
                Me.mnuFolderUpdate.Enabled = False
                Me.mnuDelUpdate.Enabled = False
                Me.mnuDisableUpdate.Enabled = False
            Else
                ' Il servizio è attivo
                Dim blnEnable As Boolean = Framework.App.BaseApp.Current.AutoUpdateServiceEnabled

                ' The legacy handler was detached at the top of this method and is reattached only
                ' when no async delegate is set. This keeps at most one copy of
                ' mnuCheckUpdate_Click on the Click event across repeated refreshes. With an async
                ' delegate set, the click is served by CheckUpdates_Command instead.
                If (blnEnable) Then
                    If (NdujaCheckUpdatesAsyncDelegate Is Nothing) Then _
                        AddHandler Me.mnuCheckUpdate.Click, AddressOf Me.mnuCheckUpdate_Click
                End If

                ' Riattaccare l'evento della modalità asincrona
                Me.mnuCheckUpdate.Enabled = blnEnable
                Me.mnuCheckUpdate.Text = Framework.App.BaseApp.GetString("Scarica o installa aggiornamenti...")
                Me.mnuFolderUpdate.Enabled = blnEnable
                Me.mnuDelUpdate.Enabled = blnEnable

                ' A checked "disable" item means the service is off. This is the same mapping
                ' mnuDisableUpdate_Click uses after a switch.
                If (blnEnable = False) Then
                    Me.mnuDisableUpdate.CheckState = CheckState.Checked
                Else
                    Me.mnuDisableUpdate.CheckState = CheckState.Unchecked
                End If
            End If
        End Sub


#Region " BackComp NOT UPDATE "
        ''' <summary>
        ''' Inizializza i pulsanti per acquisire Nduja o per acquistare un prodotto
        ''' </summary>
        Private Sub priInitBuyButton()
            ' The buy button works only with a GUI-capable spicy object (absBaseSpicyGUI). For any
            ' other object, or none, the button is hidden.
            If (Framework.App.BaseApp.Current.TasteSpicy IsNot Nothing AndAlso
                TypeOf (Framework.App.BaseApp.Current.TasteSpicy) Is absBaseSpicyGUI) Then
                ' Ok abbiamo il nostro object
                Dim lSpicy As absBaseSpicyGUI
                lSpicy = DirectCast(Framework.App.BaseApp.Current.TasteSpicy, absBaseSpicyGUI)
                ' The spicy object sets up the button's own appearance. The legacy key-status
                ' completion event is attached only when no async status delegate is set, so that
                ' path does not run alongside CheckUpdates_Command.
                lSpicy.RefreshToolStripItem(Me.buBuy)

                ' Per il refresh del tutto
                If (NdujaCheckStatusAsyncDelegate Is Nothing) Then AddHandler _
                        lSpicy.CheckOnlineNdujaKeyStatusCompleted, AddressOf TasteNduja_CheckOnlineNdujaKeyStatusCompleted
            Else
                Me.buBuy.Visible = False
            End If
        End Sub
#End Region

        ''' <summary>
        ''' Esegue l'inizializzazione necessaria ad utilizzare il servizio di aggiornameto
        ''' </summary>
        Public Sub InitializeAutoUpdate() Implements IAutoUpdaterBaseListener.InitializeAutoUpdate
            ' Per la gestione della notifica dell'aggiornamento
            UpdatesAvailableChangedDelegate =
                Sub(sender As absAutoUpdater, e As Framework.EventArgs(Of Boolean))
                    ' When clThreadSafeCalls.InvokeRequired reports true, the same delegate is
                    ' re-invoked through clThreadSafeCalls.Invoke with the original sender and
                    ' arguments, and this call returns. The body below therefore runs only when no
                    ' invoke is required.
                    If clThreadSafeCalls.InvokeRequired Then
                        clThreadSafeCalls.Invoke(UpdatesAvailableChangedDelegate, New Object() {sender, e})
                        Return
                    End If
                    Try
                        ' e.Value drives both progress panels and the polling timer together. True
                        ' shows the panels and starts polling; False hides them and stops it.
                        Dim lblnVisible As Boolean = e.Value
                        Me.panProBar.Visible = lblnVisible
                        Me.panProText.Visible = lblnVisible
                        If (lblnVisible) Then
                            ' The polling interval is set just before enabling, so ticks come
                            ' every 500 ms. timUpd_Tick then reports AutoUpdater.State through
                            ' UpdatesStateChangedEventDelegate.
                            Me.timUpd.Interval = 500
                            Me.timUpd.Enabled = lblnVisible
                        Else
                            Me.timUpd.Enabled = lblnVisible
                        End If
                    Catch ex As Exception
                        Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
                    End Try
                End Sub
            ' Per la gestione della notifica di aggiornamento dello stato
            UpdatesStateChangedEventDelegate = AddressOf Me.OnUpdatesStateChanged
        End Sub

        ''' <summary>
        ''' The updater reads this listener callback through IAutoUpdaterBaseListener. Only this
        ''' class can replace it, because the setter is Protected; InitializeAutoUpdate assigns it.
        ''' </summary>
        Public Property UpdatesAvailableChangedDelegate As UpdatesAvailableChangedEventHandler(Of Framework.EventArgs(Of Boolean)) _
            Implements IAutoUpdaterBaseListener.UpdatesAvailableChangedDelegate
            Get
                Return deleUpdatesAvailableChangedDelegate
            End Get
            Protected Set(ByVal value As UpdatesAvailableChangedEventHandler(Of Framework.EventArgs(Of Boolean)))
                deleUpdatesAvailableChangedDelegate = value
            End Set
        End Property

        ''' <summary>
        ''' This callback receives downloader states. InitializeAutoUpdate points it at
        ''' OnUpdatesStateChanged, and timUpd_Tick invokes it directly to poll the state.
        ''' </summary>
        Public Property UpdatesStateChangedEventDelegate As StateChangedEventHandler(Of Framework.EventArgs(Of enDownloaderState)) _
            Implements IAutoUpdaterBaseListener.UpdatesStateChangedEventDelegate
            Get
                Return deleUpdatesStateChangedEventDelegate
            End Get
            Protected Set(ByVal value As StateChangedEventHandler(Of Framework.EventArgs(Of enDownloaderState)))
                deleUpdatesStateChangedEventDelegate = value
            End Set
        End Property

        ''' <summary>
        ''' The setter always detaches CheckUpdates_Command from Load before deciding whether to
        ''' reattach it. Assigning a non-null delegate twice therefore still leaves one Load
        ''' handler, and assigning Nothing removes it.
        ''' </summary>
        Public Overridable Property NdujaCheckStatusAsyncDelegate As NdujaCheckStatusAsyncCancelEventHandler(Of Framework.CancelEventArgs(Of enNdujaKeyStatus)) _
            Implements IAsyncNdujaCheckSupport.NdujaCheckStatusAsyncDelegate
            Protected Get
                Return deleNdujaCheckStatusAsyncDelegate
            End Get
            Set(ByVal value As NdujaCheckStatusAsyncCancelEventHandler(Of Framework.CancelEventArgs(Of enNdujaKeyStatus)))
                deleNdujaCheckStatusAsyncDelegate = value
                ' Removing first keeps the subscription idempotent. AddHandler alone would add a
                ' second copy each time the property is set.
                RemoveHandler Me.Load, AddressOf CheckUpdates_Command
                If (deleNdujaCheckStatusAsyncDelegate IsNot Nothing) Then
                    AddHandler Me.Load, AddressOf CheckUpdates_Command
                End If
            End Set
        End Property

        ''' <summary>
        ''' Setting a non-null async update delegate routes mnuCheckUpdate clicks to
        ''' CheckUpdates_Command. It also makes priRefreshUpdateMenu skip attaching the legacy
        ''' mnuCheckUpdate_Click handler.
        ''' </summary>
        Public Overridable Property NdujaCheckUpdatesAsyncDelegate As NdujaCheckUpdatesAsyncCancelEventHandler(Of CancelEventArgs) _
            Implements IAsyncNdujaCheckSupport.NdujaCheckUpdatesAsyncDelegate
            Protected Get
                Return deleNdujaCheckUpdatesAsyncDelegate
            End Get
            Set(ByVal value As NdujaCheckUpdatesAsyncCancelEventHandler(Of CancelEventArgs))
                deleNdujaCheckUpdatesAsyncDelegate = value
                ' As with the status delegate, remove-then-add keeps at most one
                ' CheckUpdates_Command subscription on the menu item.
                RemoveHandler Me.mnuCheckUpdate.Click, AddressOf CheckUpdates_Command
                If (deleNdujaCheckUpdatesAsyncDelegate IsNot Nothing) Then
                    AddHandler Me.mnuCheckUpdate.Click, AddressOf CheckUpdates_Command
                End If
            End Set
        End Property


#Region " Gestione Updates "
        ''' <summary>
        ''' Clicking either progress panel toggles BaseApp's MainForm only when an updater exists.
        ''' The form is shown owned by this window when hidden, and hidden when visible.
        ''' </summary>
        Private Sub panPro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles panProBar.Click, panProBar.DoubleClick, panProText.Click, panProText.DoubleClick
            If Framework.App.BaseApp.Current.TasteSpicy IsNot Nothing AndAlso
                Framework.App.BaseApp.Current.TasteSpicy.AutoUpdater IsNot Nothing Then
                If (Not Framework.App.BaseApp.Current.MainForm.Visible) Then
                    Framework.App.BaseApp.Current.MainForm.Show(Me)
                Else
                    Framework.App.BaseApp.Current.MainForm.Hide()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Abilita la gestione visiva dell'avanzamento dell'aggiornamento
        ''' </summary>
        Private Sub timUpd_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles timUpd.Tick
            ' The timer is stopped while the notification runs, so ticks cannot stack up during a
            ' slow handler. It is restarted at the end whether or not a notification was sent.
            Me.timUpd.Enabled = False
            If Framework.App.BaseApp.Current.TasteSpicy IsNot Nothing AndAlso
                Framework.App.BaseApp.Current.TasteSpicy.AutoUpdater IsNot Nothing _
                AndAlso UpdatesStateChangedEventDelegate IsNot Nothing Then
                ' The state is read fresh from the updater on each tick and wrapped in the same
                ' EventArgs type the updater's own state events use.
                Dim pParam As New Framework.EventArgs(Of enDownloaderState)(Framework.App.BaseApp.Current.TasteSpicy.
                                                                     AutoUpdater.State)
                ' Notifichiamo a noi stessi
                UpdatesStateChangedEventDelegate.Invoke(Framework.App.BaseApp.Current.TasteSpicy.AutoUpdater,
                                                        pParam)
            End If
            ' Re-enabling here keeps polling going until UpdatesAvailableChangedDelegate receives
            ' False and turns the timer off.
            Me.timUpd.Enabled = True
        End Sub


        Private Sub buBuy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buBuy.Click
            If (Framework.App.BaseApp.Current.TasteSpicy IsNot Nothing AndAlso
                TypeOf (Framework.App.BaseApp.Current.TasteSpicy) Is absBaseSpicyGUI) Then
                ' Ok abbiamo il nostro object
                Dim lSpicy As absBaseSpicyGUI
                ' Debug display severity is set before any activation step runs. In the non-demo
                ' branch the button stays visible only when ShowAdvice and ActivationWizard both
                ' return False. Because of AndAlso, a True from ShowAdvice skips the wizard and
                ' hides the button; ShowAdvice False with ActivationWizard True also hides it.
                lSpicy = DirectCast(Framework.App.BaseApp.Current.TasteSpicy, absBaseSpicyGUI)
                ' Settiamo il DEBUG
                lSpicy.DisplaySeverity = enGlobalLoggerSeverity.DBGDebug
                ' Trattiamoo qua la versione Demo
                If (lSpicy.IsDemo) Then
                    ' For a demo, the value stored under the system user's key
                    ' "CEM4261100.Updater.System.Config" is trimmed and copied into the spicy
                    ' configuration as DemoStartTimeStamp before activation is checked.
                    Dim lstrDemoStart As String
                    lstrDemoStart = Framework.Users.clUtente.SystemUser.Configurazione("CEM4261100.Updater.System.Config").Trim

                    ' Inizializziamo il tempo della versione demo
                    lSpicy.Configuration("DemoStartTimeStamp") = lstrDemoStart
                    ' After CheckActivation the button's visibility follows IsDemo again, so a
                    ' successful activation hides the button.
                    lSpicy.CheckActivation()

                    ' Per non riproporlo ancora
                    Me.buBuy.Visible = lSpicy.IsDemo
                Else
                    ' Per evitare l'advice se itile
                    If ((Not lSpicy.ShowAdvice()) AndAlso
                        (Not lSpicy.ActivationWizard())) Then
                        ' Per non riproporlo ancora
                        Me.buBuy.Visible = True
                    Else
                        ' Per non riproporlo ancora
                        Me.buBuy.Visible = False
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Cancella l'update
        ''' </summary>
        Private Sub mnuDelUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles mnuDelUpdate.Click

            ' AndAlso ordering means DeletePatch runs only when the updater exists and the service
            ' is not blocked. Queued messages are displayed only when DeletePatch returns
            ' enMsgBoxResult.None.
            If Framework.App.BaseApp.Current.TasteSpicy IsNot Nothing AndAlso
                Framework.App.BaseApp.Current.TasteSpicy.AutoUpdater IsNot Nothing AndAlso
                (Not Framework.App.BaseApp.Current.AutoUpdateServiceBlocked) AndAlso
                (Framework.App.BaseApp.Current.TasteSpicy.AutoUpdater.DeletePatch() = enMsgBoxResult.None) Then
                Framework.App.BaseApp.Current.EventMan.Display()
            End If
        End Sub

        ''' <summary>
        ''' Apre il folder degli aggiornamenti
        ''' </summary>
        Private Sub mnuFolderUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles mnuFolderUpdate.Click
            If Framework.App.BaseApp.Current.TasteSpicy IsNot Nothing AndAlso
                Framework.App.BaseApp.Current.TasteSpicy.AutoUpdater IsNot Nothing AndAlso
                (Not Framework.App.BaseApp.Current.AutoUpdateServiceBlocked) Then
                ' The updater's DefaultLocalFolder path is handed to OpenURL under the same guards
                ' used for deleting a patch.
                Framework.App.BaseApp.OpenURL(Framework.App.BaseApp.Current.TasteSpicy.AutoUpdater.DefaultLocalFolder)
            End If
        End Sub

        ''' <summary>
        ''' Disabilita e riabilita il servizio
        ''' </summary>
        Private Sub mnuDisableUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles mnuDisableUpdate.Click
            ' SwitchAutoUpdateService is called on the absAutoUpdater type, not on an instance,
            ' and its Boolean result sets the check mark. True leaves the item unchecked, matching
            ' priRefreshUpdateMenu when the service is enabled.
            If absAutoUpdater.SwitchAutoUpdateService Then
                Me.mnuDisableUpdate.CheckState = CheckState.Unchecked
            Else
                Me.mnuDisableUpdate.CheckState = CheckState.Checked
            End If
        End Sub

#End Region


#Region " Scarica Aggiornamenti "
        <Obsolete("Utilizzare i metodi dell'interfaccia IAsyncNdujaCheckSupport")>
        Private Sub mnuCheckUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
            ' This legacy path runs only when priRefreshUpdateMenu attached it, which happens when
            ' no async update delegate is set. The same guards as the other update items apply.
            If Framework.App.BaseApp.Current.TasteSpicy IsNot Nothing AndAlso
                Framework.App.BaseApp.Current.TasteSpicy.AutoUpdater IsNot Nothing AndAlso
                (Not Framework.App.BaseApp.Current.AutoUpdateServiceBlocked) Then
                If (TypeOf (Framework.App.BaseApp.Current.TasteSpicy) Is absBaseSpicyGUI) Then
                    Dim lSpicy As absBaseSpicyGUI
                    lSpicy = DirectCast(Framework.App.BaseApp.Current.TasteSpicy, absBaseSpicyGUI)
                    ' The GUI variant uses Info display severity and passes this form to
                    ' CheckUpdates. Without GUI support, the updater's own CheckUpdates is called
                    ' with True.
                    lSpicy.DisplaySeverity = enGlobalLoggerSeverity.Info
                    lSpicy.CheckUpdates(Me)
                Else
                    Framework.App.BaseApp.Current.TasteSpicy.AutoUpdater.CheckUpdates(True)
                End If
            End If
        End Sub

        <Obsolete("Utilizzare i metodi dell'interfaccia IAsyncNdujaCheckSupport")>
        Private Sub TasteNduja_CheckOnlineNdujaKeyStatusCompleted(ByVal sender As Object, ByVal e As Framework.EventArgs(Of enNdujaKeyStatus))
            ' The sender is the spicy object that raised the completion event. It redraws the buy
            ' button from the key status it just checked.
            If (sender IsNot Nothing AndAlso TypeOf (sender) Is absBaseSpicyGUI) Then
                DirectCast(sender, absBaseSpicyGUI).RefreshToolStripItem(Me.buBuy)
            End If
        End Sub
#End Region


        Private Sub BaseApp_MustCloseCall(ByVal sender As Object, ByVal e As CancelEventArgs)
            ' Any earlier cancel is cleared before this form is closed.
            e.Cancel = False
            Me.Close()
        End Sub


#Region " Menu File "
        ''' <summary>
        ''' Uscita dal programma
        ''' </summary>
        Private Sub mnuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
            mnuFileExit.Click
            ' Exit goes through BaseApp rather than closing this form directly, so
            ' application-level shutdown handling applies.
            Framework.App.BaseApp.Current.Exit()
        End Sub

        ''' <summary>
        ''' Salva tutto il salvabile ...
        ''' </summary>
        Private Sub mnuFileSaveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles mnuFileSaveAll.Click, buSaveAll.Click
            ' Only document windows with pending changes are saved. Each is saved independently:
            ' an exception is logged and the loop goes on, and a False result shows the queued
            ' messages for that document. The documents are the dock panel's, as CloseDocuments
            ' reads them (docked windows are no MDI children).
            For Each f As Form In cDockPanel.DocumentsToArray()
                If (TypeOf (f) Is Core.WinManager.Forms.frmDoc) Then
                    Try
                        Dim docForm As Core.WinManager.Forms.frmDoc = DirectCast(f, Core.WinManager.Forms.frmDoc)

                        If docForm.isModi Then
                            Dim result As Boolean = False
                            ' The wait cursor is disposed when the Using block ends, even when
                            ' UpdateItem throws, so the cursor is restored before the Catch logs
                            ' the exception.
                            Using New clWaitCursor()
                                result = docForm.UpdateItem()
                            End Using
                            If (result = False) Then
                                Framework.App.BaseApp.Current.EventMan.Display()
                            End If
                        End If
                    Catch ex As Exception
                        Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
                    End Try
                End If
            Next
        End Sub

        ''' <summary>
        ''' Porta il backuup del database
        ''' </summary>
        Private Sub mnuFileBackupDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles mnuFileBackupDB.Click
            ' The wizard runs only after the authorization check passes. Queued messages are shown
            ' only when the wizard returns False.
            If priCheckUserAuthorization(145) AndAlso (Not Me.BackupDBWizard()) Then
                ' Visualizziamo l'errore
                Framework.App.BaseApp.Current.EventMan.Display()
            End If
        End Sub

        ''' <summary>
        ''' Facciamo il restore
        ''' </summary>
        Private Sub mnuFileRestoreDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles mnuFileRestoreDB.Click
            ' Same pattern as backup: the authorization check comes first, and messages are shown
            ' only when the wizard reports False.
            If priCheckUserAuthorization(155) AndAlso (Not Me.RestoreDBWizard()) Then
                ' Visualizziamo l'errore
                Framework.App.BaseApp.Current.EventMan.Display()
            End If
        End Sub

        Private Sub mnuFileExportMacchina_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles mnuFileExportMacchina.Click

            ' No authorization check is made here before ExportMacchina runs.
            ExportMacchina()
        End Sub

        Private Sub mnuFileExportNorma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles mnuFileExportNorma.Click

            ExportNorma()
        End Sub

        Private Sub mnuFileExportCollection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles mnuFileExportCollection.Click

            ' The export dialog is modal and owned by this window. Using disposes it once the
            ' dialog closes.
            If priCheckUserAuthorization(2675) Then
                Using frm As New Macchine.Core.Export.frmExportRaccoltaGenerica
                    frm.ShowDialog(Me)
                End Using
            End If
        End Sub

        Private Sub mnuFileImportMacchina_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles mnuFileImportMacchina.Click

            ' A True result from ImportMacchina triggers an unfiltered reload of all managed
            ' forms.
            If ImportMacchina() Then
                ' Notifico a tutti
                FormManager.Current.OnReload()
            End If
        End Sub

        Private Sub mnuFileImportNorma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles mnuFileImportNorma.Click

            If priCheckUserAuthorization(2765) Then
                ' The import may run right away only when there are no MDI children. Otherwise,
                ' event 2703 is generated and its answer is asked for. If Generate returns False,
                ' lblnRun stays False and nothing runs.
                Dim lblnRun As Boolean = (Me.MdiChildren.Length = 0)

                If Not lblnRun Then
                    ' Chiediamo la chiusura dei documenti
                    If Framework.App.BaseApp.Current.EventMan.Generate(
                        2703, {}) Then lblnRun = (Framework.App.BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes)
                    ' Even after a Yes, the import proceeds only if CloseDocuments returns True.
                    If lblnRun Then lblnRun = CloseDocuments()
                End If

                ' Si può procedere ?
                If lblnRun Then
                    ' The command object is named "ImportNorma" and receives the "Norma" and
                    ' "Statistiche" names. The outer Using disposes it after the import form is
                    ' disposed.
                    Using lDOC As New Global.Jallavik.DataObjects.Library.DataObjectCommandImpExp(
                        "ImportNorma", Nothing, {"Norma", "Statistiche"})
                        Using frm As New Core.Import.frmImportNorma(lDOC)
                            ' Only an OK result triggers the reload, and it is limited to forms
                            ' tied to "Norma". Cancelling the dialog leaves open views untouched.
                            If (frm.ShowDialog(Me) = DialogResult.OK) Then
                                ' Notifico in re-caricamento solo delle norme.
                                FormManager.Current.OnReload("Norma")
                            End If
                        End Using
                    End Using
                    ' GC.Collect(1) collects generations 0 and 1 once the import objects have been
                    ' disposed. It also runs when the dialog was cancelled.
                    System.GC.Collect(1)
                End If
            End If
        End Sub

        Private Sub mnuFileImportCollection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles mnuFileImportCollection.Click

            If priCheckUserAuthorization(2775) Then
                ' Same close-documents handshake as the norm import: with open children the user
                ' must answer Yes to event 2703, and CloseDocuments must return True.
                Dim lblnRun As Boolean = (Me.MdiChildren.Length = 0)

                If Not lblnRun Then
                    ' Chiediamo la chiusura dei documenti
                    If Framework.App.BaseApp.Current.EventMan.Generate(
                        2703, {}) Then lblnRun = (Framework.App.BaseApp.Current.EventMan.Display = enMsgBoxResult.Yes)
                    ' The run is stopped here when any document refuses to close.
                    If lblnRun Then lblnRun = CloseDocuments()
                End If

                ' Si può procedere ?
                If lblnRun Then
                    ' The collection import passes an empty name array. Unlike the norm import, no
                    ' reload is triggered and no collection is forced afterwards.
                    Using lDOC As New Global.Jallavik.DataObjects.Library.DataObjectCommandImpExp("ImportRaccolta", Nothing, {})
                        Using frm As New Core.Import.frmImportRaccoltaGenerica(lDOC)
                            frm.ShowDialog(Me)
                        End Using
                    End Using
                End If
            End If
        End Sub

        Private Sub mnuFileTestImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles mnuFileTestImport.Click

            ' Shows the data set viewer with no data set and True as the second argument.
            Framework.App.BaseApp.ShowDataSet(Nothing, True)

        End Sub

        Private Sub mnuFilePrintSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles mnuFilePrintSetup.Click
            Try
                ' A new PrinterSettings describes the default printer. Each opening therefore
                ' starts from default settings, and this method does not carry choices over from
                ' an earlier opening.
                Dim lPrinterSettings As New PrinterSettings
                Dim lPageSettings As New PageSettings(lPrinterSettings)
                Me.diaSetup.PageSettings = lPageSettings
                Me.diaSetup.PrinterSettings = lPrinterSettings
                Me.diaSetup.ShowDialog()
            Catch ex As Exception
                Framework.App.BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Sub

#End Region


#Region " Menu View "
        ''' <summary>
        ''' Check marks are rebuilt from the actual panel visibility each time the menu opens. A
        ''' panel whose frm field is Nothing shows as unchecked, and the check-list item is always
        ''' hidden.
        ''' </summary>
        Private Sub mnuView_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles mnuView.DropDownOpening
            Me.mnuViewArchivio.Checked = ((frmPanelArchivio IsNot Nothing) AndAlso
                                          Me.PanelArchivio.Visible)
            Me.mnuViewNormativa.Checked = ((frmPanelNormativa IsNot Nothing) AndAlso
                                           Me.PanelNormativa.Visible)
            Me.mnuViewCheckList.Visible = False
            Me.mnuViewFileSharing.Checked = ((frmPanelFileSharing IsNot Nothing) AndAlso
                                             Me.PanelFileSharing.Visible)
        End Sub

        Private Sub mnuViewToolBar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles mnuViewToolBar.Click
            ' The toolbar follows the item's Checked state as it stands when Click fires.
            Me.barMain.Visible = Me.mnuViewToolBar.Checked
        End Sub

        Private Sub mnuViewStatusBar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles mnuViewStatusBar.Click
            Me.barStatus.Visible = Me.mnuViewStatusBar.Checked
        End Sub

        Private Sub mnuViewArchivio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles mnuViewArchivio.Click
            ' Unchecking hides the archive panel. Checking activates it only when it exists and is
            ' not already visible, and nothing is created when the field is Nothing.
            If (Not Me.mnuViewArchivio.Checked) Then
                If (frmPanelArchivio IsNot Nothing) Then
                    Me.PanelArchivio.Hide()
                End If
            Else
                ' The visibility check keeps an already visible panel from being re-activated.
                If (frmPanelArchivio IsNot Nothing) AndAlso
                    (Not Me.PanelArchivio.Visible) Then
                    Me.PanelArchivio.Activate()
                End If
            End If
        End Sub
        Private Sub mnuViewNormativa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles mnuViewNormativa.Click
            If (Not Me.mnuViewNormativa.Checked) Then
                If (frmPanelNormativa IsNot Nothing) Then
                    Me.PanelNormativa.Hide()
                End If
            Else
                If (frmPanelNormativa IsNot Nothing) AndAlso
                    (Not Me.PanelNormativa.Visible) Then
                    Me.PanelNormativa.Activate()
                End If
            End If
        End Sub
        Private Sub mnuViewFileSharing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles mnuViewFileSharing.Click
            If (Not Me.mnuViewFileSharing.Checked) Then
                If (frmPanelFileSharing IsNot Nothing) Then
                    Me.PanelFileSharing.Hide()
                End If
            Else
                If (frmPanelFileSharing IsNot Nothing) AndAlso
                    (Not Me.PanelFileSharing.Visible) Then
                    Me.PanelFileSharing.Activate()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Lancia il comando home.
        ''' </summary>
        Private Sub mnuViewHome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles mnuViewHome.Click, buHome.Click
            ' Carichiamo il form
            Me.GoHome()
        End Sub

        ''' <summary>
        ''' Lancia il comando reload forzando tutta la ricarica
        ''' </summary>
        Private Sub mnuViewReload_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles mnuViewReload.Click
            FormManager.Current.OnReload()
        End Sub

#End Region


#Region " Menu Temi "
        ''' <summary>
        ''' Controllo se abilitare l'editor
        ''' </summary>
        Private Sub mnuViewTheme_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles mnuViewTheme.DropDownOpening
            If Framework.App.BaseApp.Current.ThemeMan Is Nothing Then Return

            ' Prendiamo la lista dei temi
            Dim lstrThemeList As List(Of String) = Framework.App.BaseApp.Current.ThemeMan.GetThemeList
            ' The user's custom theme key wins. When it is empty, the theme saved in ThemeMan
            ' settings is used. The result (lstrAskForSave) decides which item gets the check
            ' mark.
            Dim lstrFinalTheme As String = clUtente.CurrentUser.
                                               Configurazione("CEM447.ThemeManager.Custom.Theme")
            Dim lstrThemeSetting As String = Framework.App.BaseApp.Current.ThemeMan.ThemeInSettings
            Dim lstrAskForSave As String = If(String.IsNullOrEmpty(lstrFinalTheme),
                                              lstrThemeSetting, lstrFinalTheme)
            ' Verifichiamso l'editor
            For Each itm As ToolStripItem In Me.mnuViewTheme.DropDownItems
                ' The editor item is shown unless the system user's
                ' "CEM446.ThemeManager.Editor.Abilita" value is exactly "NO". A missing or other
                ' value leaves it visible.
                If (itm Is Me.mnuViewThemeEditor) Then
                    itm.Visible =
                        (clUtente.SystemUser.Configurazione("CEM446.ThemeManager.Editor.Abilita") <> "NO")
                ElseIf (TypeOf (itm) Is ToolStripMenuItem) Then
                    Dim itmMen As ToolStripMenuItem = DirectCast(itm, ToolStripMenuItem)
                    Dim lstrTheme As String = If(itmMen.Tag Is Nothing, String.Empty, itmMen.Tag.ToString)

                    Dim lblnCheck As Boolean = False
                    ' An item with no Tag stands for the default theme and is checked only when no
                    ' theme is selected at all.
                    If (String.IsNullOrEmpty(lstrTheme)) Then
                        lblnCheck = String.IsNullOrEmpty(lstrAskForSave)
                    Else
                        ' An item whose tag is not in the theme list is hidden, except
                        ' "Redmond2007", which stays and can still be checked.
                        If (Not lstrThemeList.Contains(lstrTheme)) Then
                            If (lstrTheme = "Redmond2007") Then
                                lblnCheck = (lstrAskForSave = lstrTheme)
                            Else
                                itmMen.Visible = False
                            End If
                        Else
                            ' Removing a matched theme from the list keeps the loop below from
                            ' adding a second item for it. Dynamically added items carry their
                            ' theme in Tag, so repeated openings do not duplicate them.
                            lstrThemeList.Remove(lstrTheme)
                            lblnCheck = (lstrAskForSave = lstrTheme)
                        End If
                    End If
                    itmMen.Checked = lblnCheck
                End If
            Next

            ' Carichiamo tutto
            Dim lblnFirst As Boolean = True
            ' Themes listed before a "-" entry are inserted at index 0, and later ones are
            ' appended. Each insert goes to the top, so for the list A, B, "-", C the menu reads
            ' B, A, existing items, C.
            For Each lstrTheme In lstrThemeList
                ' Creaimo un itemmenu
                If (lstrTheme = "-") Then
                    ' Solo gli item normali
                    lblnFirst = False
                Else
                    ' The Name is the theme with spaces removed, and the Tag keeps the exact name
                    ' that mnuViewThemeDefault_Click later passes to LoadTheme.
                    Dim lmnuItem As New ToolStripMenuItem
                    lmnuItem.Name = lstrTheme.Replace(" ", String.Empty)
                    lmnuItem.Tag = lstrTheme
                    lmnuItem.Text = lstrTheme
                    lmnuItem.Checked = (lstrAskForSave = lstrTheme)
                    AddHandler lmnuItem.Click, AddressOf Me.mnuViewThemeDefault_Click
                    ' Aggiungiamolo
                    If (lblnFirst) Then
                        ' Inserting at index 0 places this item above the designer items,
                        ' including the editor item.
                        Me.mnuViewTheme.DropDownItems.Insert(0, lmnuItem)
                    Else
                        Me.mnuViewTheme.DropDownItems.Add(lmnuItem)
                    End If
                End If
            Next
        End Sub
        ''' <summary>
        ''' Carichiamo la skin default
        ''' </summary>
        Private Sub mnuViewThemeDefault_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles mnuViewThemeDefault.Click
            ' This handler serves the designer's default item and every item added in the theme
            ' drop-down, and it needs a ToolStripMenuItem sender to read the Tag.
            If (sender Is Nothing OrElse
                Not TypeOf (sender) Is ToolStripMenuItem OrElse
                 Framework.App.BaseApp.Current.ThemeMan Is Nothing) Then Return

            ' Indichiamo di cancellare il tema salvato
            Framework.App.BaseApp.Current.ThemeMan.ThemeInSettings = String.Empty

            ' Carichiamo il tema
            Dim lmnuSender As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)

            ' ThemeInSettings was already cleared above. With an empty or missing Tag the coded
            ' default theme is applied and the user's custom theme key is cleared. Otherwise the
            ' key is set to the tag only when LoadTheme returns True, and cleared on failure.
            If lmnuSender.Tag Is Nothing OrElse String.IsNullOrEmpty(lmnuSender.Tag.ToString) Then
                ' Carichiamo il tema da codice, da cancellare sempre dai settings
                Framework.App.BaseApp.Current.ThemeMan.DefaultTheme()
                ' Cancelliamo la richiesta di caricamento
                clUtente.CurrentUser.Configurazione("CEM447.ThemeManager.Custom.Theme") = String.Empty
            Else
                ' Carichiamo il tema caricato
                If (Framework.App.BaseApp.Current.ThemeMan.LoadTheme(lmnuSender.Tag.ToString)) Then
                    ' Ok lo memorizziamo
                    clUtente.CurrentUser.Configurazione("CEM447.ThemeManager.Custom.Theme") = lmnuSender.Tag.ToString
                Else
                    ' Cancelliamo la richiesta di caricamento
                    clUtente.CurrentUser.Configurazione("CEM447.ThemeManager.Custom.Theme") = String.Empty
                End If
            End If
        End Sub

        Private Sub mnuViewThemeEditor_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles mnuViewThemeEditor.Click
            If (Framework.App.BaseApp.Current.ThemeMan Is Nothing) Then Return
            ' The editor opens non-modal against the current ThemeMan. This handler does not keep
            ' or dispose the form.
            Dim frm As New frmEasyRenderEditor(Framework.App.BaseApp.Current.ThemeMan)
            frm.Show()
        End Sub
#End Region


#Region " Menu Tip "
        ''' <summary>
        ''' Carica il valore del menu
        ''' </summary>
        Private Sub mnuViewTooltip_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles mnuViewTooltip.DropDownOpening
            ' Carichiamo l'item
            Dim lstrItem = Framework.Users.clUtente.CurrentUser.Configurazione("CEM48D.View.TipVerbosity")
            ' A missing or non-numeric stored value falls back to 3. A stored "2.5" passes
            ' IsNumeric, and CInt rounds it to 2.
            Dim lintItem As Integer = If(IsNumeric(lstrItem), CInt(lstrItem), 3)

            For Each itm As ToolStripItem In Me.mnuViewTooltip.DropDownItems
                If (TypeOf (itm) Is ToolStripMenuItem) Then
                    Dim itmMen As ToolStripMenuItem = DirectCast(itm, ToolStripMenuItem)
                    If (itmMen.Tag IsNot Nothing AndAlso
                        IsNumeric(itmMen.Tag)) Then
                        ' Only items with a numeric Tag are compared, so separators and untagged
                        ' items keep their check state.
                        itmMen.Checked = (CInt(itmMen.Tag) = lintItem)
                    End If
                End If
            Next
        End Sub
        ''' <summary>
        ''' Memorizza in item da visualizzare
        ''' </summary>
        Private Sub mnuViewTooltipItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles mnuViewTooltipNone.Click, mnuViewTooltipNormal.Click, mnuViewTooltipDetails.Click,
                    mnuViewTooltipPictureAndDetails.Click
            If (TypeOf (sender) IsNot ToolStripMenuItem) Then Return
            Dim itmMen As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
            If (itmMen.Tag IsNot Nothing AndAlso
                IsNumeric(itmMen.Tag)) Then
                Dim lintItem As Integer = CInt(itmMen.Tag)
                ' Values outside 0 to 3 are rejected before OnChangingConfiguration is consulted.
                ' The value is saved only when that call returns True. For example, Tag 2 is
                ' checked, approved and stored as "2".
                If (lintItem >= 0 AndAlso
                     lintItem <= 3) AndAlso
                   clUtente.CurrentUser.OnChangingConfiguration("CEM48D.View.TipVerbosity",
                                                                lintItem) Then
                    clUtente.CurrentUser.Configurazione("CEM48D.View.TipVerbosity") = lintItem.ToString
                End If
            End If
        End Sub
#End Region


#Region " Menu Lingua "
        Private Sub mnuLocaleITA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles mnuViewLocaleITA.Click, mnuLocaleITA.Click
            ' The locale is switched to "it" first. Event 110 is then generated with the Italian
            ' and English language names and shown at once.
            Framework.App.BaseApp.Localisation = "it"
            Framework.App.BaseApp.Current.EventMan.Generate(110, New String() {"Italiano", "Italian"})
            Framework.App.BaseApp.Current.EventMan.Display()
        End Sub

        Private Sub mnuLocaleENG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles mnuViewLocaleENG.Click, mnuLocaleENG.Click

            Framework.App.BaseApp.Localisation = "en"
            Framework.App.BaseApp.Current.EventMan.Generate(110, New String() {"Inglese", "English"})
            Framework.App.BaseApp.Current.EventMan.Display()
            mnuFileBackupDB.Enabled = True
            mnuFileRestoreDB.Enabled = True
        End Sub
#End Region


#Region " Manutenzione "
        ''' <summary>
        ''' Apre la gestione delle norme (forms di manutenzione)
        ''' </summary>
        Private Sub mnuToolManNorme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles mnuToolManNorme.Click
            ' Prepariamo il form di manutenzione
            Dim lprmParameters As New Dictionary(Of String, Object) From
                {
                    {enDefaultParameters.WinDocTitle.ToString, Framework.App.BaseApp.GetString("Gestione norme")},
                    {enDefaultParameters.ManutFilterDesc.ToString, Framework.App.BaseApp.GetString("Tutte le norme")}
                }
            ' The maintenance list is opened on "Norma" with a filter that excludes Tipo 'CKL' and
            ' keeps rows whose SYS is null or 0. The localized title and filter description travel
            ' in the parameter dictionary. Afterwards the navigation panel is activated only if it
            ' exists and is hidden.
            Dim args As New OpenManFormEventArgs("Norma", String.Empty, " (Tipo <> 'CKL') AND ((SYS IS null) OR (SYS = 0)) ", lprmParameters)
            ' Apriamo il form
            FormManager.Current.Open(args)
            ' Carichiamo la form di Navigazione
            If (Me.frmPanelNormativa IsNot Nothing AndAlso
                Not Me.PanelNormativa.Visible) Then Me.PanelNormativa.Activate()
        End Sub
#End Region

    End Class
End Namespace
