' Main MDI window logic that wires the application's auto-updater, the "Nduja" key checks and the
' menu command routing into the form. Update checks enter through CheckUpdates_Command, which the
' two Nduja delegate setters attach to the form's Load event and to the check-update menu item;
' after a check, priRefreshUpdateMenu and priInitBuyButton bring the Help menu and buy button in
' line with BaseApp.Current. InitializeAutoUpdate must run to fill the two updater delegates,
' after which the progress panels and the timUpd polling timer follow the updater's availability
' and state. Menu commands reach subscribers through the ExecuteUICommand and
' DropDownOpeningUICommand events, kept in the form's Events list; file commands are dispatched by
' name in OnExecuteFileCommand.
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports Jallavik.Framework.App
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.AutoUpdater.Core.Enums
Imports Jallavik.Framework.AutoUpdater.Core.Events
Imports Jallavik.Framework.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Core.Log.Enums
Imports Jallavik.Framework.Data.Sql.ComponentModel
Imports Jallavik.Framework.Nduja.Core
Imports Jallavik.Framework.Nduja.Core.Enums
Imports Jallavik.Framework.Nduja.Core.Events
Imports Jallavik.Framework.Nduja.Core.Interfaces
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.FormManager.Events

Namespace App
Partial Public Class mdiMain
    Inherits Form
    Implements IAutoUpdaterBaseListener, IAsyncNdujaCheckSupport, ISupportContextMenuClickAndOpening, IGlobalLoggerExtendedListener

#Region "Eventi"

    ''' <summary>
    ''' Asks the updater to delete its downloaded patch and shows the event manager only when that
    ''' call returns OK. Nothing happens when there is no TasteSpicy or updater, or the service is
    ''' blocked. Returns True in every case.
    ''' </summary>
    Public Function HelpDelUpdate() As Boolean
        If BaseApp.Current.TasteSpicy IsNot Nothing AndAlso BaseApp.Current.TasteSpicy.AutoUpdater IsNot Nothing AndAlso Not BaseApp.Current.AutoUpdateServiceBlocked Then

            If BaseApp.Current.TasteSpicy.AutoUpdater.DeletePatch() = enMsgBoxResult.OK Then

                BaseApp.Current.EventMan.Display()

            End If

        End If

        Return True
    End Function

    ''' <summary>
    ''' Opens the updater's DefaultLocalFolder through BaseApp.OpenURL, under the same guard as
    ''' HelpDelUpdate; returns True whether or not anything was opened.
    ''' </summary>
    Public Function HelpFolderUpdate() As Boolean
        If BaseApp.Current.TasteSpicy IsNot Nothing AndAlso BaseApp.Current.TasteSpicy.AutoUpdater IsNot Nothing AndAlso Not BaseApp.Current.AutoUpdateServiceBlocked Then

            Dim strUserFolder As String = BaseApp.Current.TasteSpicy.AutoUpdater.DefaultLocalFolder

            BaseApp.OpenURL(strUserFolder)

        End If

        Return True
    End Function

    Public Function HelpDisableUpdate() As Boolean

        ' The value returned by the switch is read as the new enabled state, matching
        ' priRefreshUpdateMenu: False checks the "disable" item and True clears it. With no menu
        ' item the service is not switched.
        If Me.mnuHelpDisableUpdate IsNot Nothing Then
            If Not absAutoUpdater.SwitchAutoUpdateService() Then
                Me.mnuHelpDisableUpdate.CheckState = CheckState.Checked
            Else
                Me.mnuHelpDisableUpdate.CheckState = CheckState.Unchecked
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Brings the four update menu items in line with the current updater state; it runs after
    ''' every async update check.
    ''' </summary>
    Private Sub priRefreshUpdateMenu()

        ' Blocked service, no TasteSpicy or no updater: all items are disabled and the check
        ' item's text is reused to show why, either the blocked reason or a fixed localized
        ' fallback when that reason is null or empty.
        If BaseApp.Current.AutoUpdateServiceBlocked OrElse BaseApp.Current.TasteSpicy Is Nothing OrElse BaseApp.Current.TasteSpicy.AutoUpdater Is Nothing Then

            Dim strReason As String = BaseApp.Current.AutoUpdateServiceBlockedReason

            If mnuHelpCheckUpdate IsNot Nothing Then
                mnuHelpCheckUpdate.Enabled = False
                mnuHelpCheckUpdate.Text = If(String.IsNullOrEmpty(strReason), BaseApp.GetString("Se hai attivato da poco, riavvia il software per abilitare gli aggiornamenti"), strReason)
            End If

            If mnuHelpFolderUpdate IsNot Nothing Then mnuHelpFolderUpdate.Enabled = False

            If mnuHelpDelUpdate IsNot Nothing Then mnuHelpDelUpdate.Enabled = False

            If mnuHelpDisableUpdate IsNot Nothing Then
                mnuHelpDisableUpdate.Enabled = False
            End If

            Return
        End If

        ' Enabled flag shared by the three action items; the same value also sets the check mark
        ' on the disable item, so an enabled service leaves it unchecked.
        Dim oEnabled As Object = BaseApp.Current.AutoUpdateServiceEnabled

        If mnuHelpCheckUpdate IsNot Nothing Then
            mnuHelpCheckUpdate.Enabled = oEnabled
            mnuHelpCheckUpdate.Text = BaseApp.GetString("Scarica o installa aggiornamenti...")
        End If

        If mnuHelpFolderUpdate IsNot Nothing Then mnuHelpFolderUpdate.Enabled = oEnabled

        If mnuHelpDelUpdate IsNot Nothing Then mnuHelpDelUpdate.Enabled = oEnabled

        If mnuHelpDisableUpdate IsNot Nothing Then
            If oEnabled = False Then
                mnuHelpDisableUpdate.CheckState = CheckState.Checked
            Else
                mnuHelpDisableUpdate.CheckState = CheckState.Unchecked
            End If
        End If

    End Sub

    ''' <summary>
    ''' Shows the buy button only when TasteSpicy is an absBaseSpicyGUI, which draws the item with
    ''' size 32 and image key "tbrCalendarEmpty"; any other spice, or none, hides the button.
    ''' </summary>
    Private Sub priInitBuyButton()

        If BaseApp.Current.TasteSpicy IsNot Nothing AndAlso TypeOf BaseApp.Current.TasteSpicy Is absBaseSpicyGUI Then
            Dim oSpicyGUI As absBaseSpicyGUI = CType(BaseApp.Current.TasteSpicy, absBaseSpicyGUI)

            oSpicyGUI.RefreshToolStripItem(Me.buBuy, 32, "tbrCalendarEmpty")

            ' Removing before adding keeps a single subscription, since this method runs again
            ' after each update check.
            RemoveHandler oSpicyGUI.CheckOnlineNdujaKeyStatusCompleted, AddressOf TasteNduja_CheckOnlineNdujaKeyStatusCompleted
            AddHandler oSpicyGUI.CheckOnlineNdujaKeyStatusCompleted, AddressOf TasteNduja_CheckOnlineNdujaKeyStatusCompleted
        Else
            Me.buBuy.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Polling tick, running every 500 ms once InitializeAutoUpdate's handler has enabled it, that
    ''' pushes the updater's current State to UpdatesStateChangedEventDelegate. The timer is stopped
    ''' while the delegate runs and then restarted, which also restarts the interval count.
    ''' </summary>
    Private Sub timUpd_Tick(sender As Object, e As EventArgs) Handles timUpd.Tick
        Me.timUpd.Enabled = False

        If BaseApp.Current.TasteSpicy IsNot Nothing Then
            If BaseApp.Current.TasteSpicy.AutoUpdater IsNot Nothing AndAlso UpdatesStateChangedEventDelegate IsNot Nothing Then
                UpdatesStateChangedEventDelegate.Invoke(BaseApp.Current.TasteSpicy.AutoUpdater, New Framework.EventArgs(Of enDownloaderState)(BaseApp.Current.TasteSpicy.AutoUpdater.State))
            End If
        End If

        Me.timUpd.Enabled = True

    End Sub

    ''' <summary>
    ''' Any click or double-click on the progress text or bar toggles BaseApp.Current.MainForm,
    ''' showing it with this form as owner when hidden and hiding it when visible; nothing happens
    ''' without an updater.
    ''' </summary>
    Private Sub panPro_Click(sender As Object, e As EventArgs) Handles panProText.Click, panProText.DoubleClick, panProBar.Click, panProBar.DoubleClick

        If BaseApp.Current.TasteSpicy IsNot Nothing Then
            If BaseApp.Current.TasteSpicy.AutoUpdater IsNot Nothing Then

                If Not BaseApp.Current.MainForm.Visible Then
                    BaseApp.Current.MainForm.Show(Me)
                Else
                    BaseApp.Current.MainForm.Hide()
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Buy button flow for a GUI spice, with messages shown at Info severity. A demo runs
    ''' CheckActivation and the button stays visible only while still a demo. Otherwise, when
    ''' ShowAdvice returns False, the activation wizard runs and the button is hidden if it returns
    ''' True.
    ''' </summary>
    Private Sub buBuy_Click(sender As Object, e As EventArgs) Handles buBuy.Click
        If BaseApp.Current.TasteSpicy IsNot Nothing AndAlso TypeOf BaseApp.Current.TasteSpicy Is absBaseSpicyGUI Then
            Dim oSpice As absBaseSpicyGUI = CType(BaseApp.Current.TasteSpicy, absBaseSpicyGUI)
            oSpice.DisplaySeverity = enGlobalLoggerSeverity.Info

            If oSpice.IsDemo Then
                oSpice.CheckActivation()

                Me.buBuy.Visible = oSpice.IsDemo

            Else

                If Not oSpice.ShowAdvice() Then

                    Me.buBuy.Visible = Not oSpice.ActivationWizard()

                End If

            End If
        End If
    End Sub


    ''' <summary>
    ''' Forces Cancel back to False before closing this form.
    ''' </summary>
    Private Sub BaseApp_MustCloseCall(sender As Object, e As CancelEventArgs)
        e.Cancel = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shared handler for form Load and the check-update menu Click; the Nduja delegate setters
    ''' attach it and the async check runs without blocking the UI thread.
    ''' </summary>
    Private Async Sub CheckUpdates_Command(sender As Object, e As EventArgs)

        Await OnNdujaCheckUpdatesAsync()

    End Sub

    Public Sub InitializeAutoUpdate() Implements IAutoUpdaterBaseListener.InitializeAutoUpdate

        ' Called from the updater with True or False for whether updates are available. When
        ' called off the UI thread it re-invokes itself through the property via
        ' clThreadSafeCalls, so the body always runs on the UI thread. True shows the progress
        ' panels and starts polling at 500 ms; False hides them and stops the timer. Errors are
        ' logged, not thrown.
        UpdatesAvailableChangedDelegate = Sub(sender As Jallavik.Framework.AutoUpdater.Core.absAutoUpdater, e As Jallavik.Framework.EventArgs(Of Boolean))

                                              If clThreadSafeCalls.InvokeRequired Then
                                                  clThreadSafeCalls.Invoke(UpdatesAvailableChangedDelegate, New Object() {sender, e})
                                              Else
                                                  Try

                                                      Dim bVal As Boolean = e.Value

                                                      Me.panProBar.Visible = bVal
                                                      Me.panProText.Visible = bVal

                                                      If bVal Then
                                                          Me.timUpd.Interval = 500
                                                          Me.timUpd.Enabled = bVal
                                                      Else
                                                          Me.timUpd.Enabled = bVal
                                                      End If

                                                  Catch ex As Exception
                                                      BaseApp.Current.GlobalLogger.Append(ex)
                                                  End Try
                                              End If

                                          End Sub

        ' State changes go to priNotifyUpdatesStateChanged, which timUpd_Tick also calls through
        ' this property.
        UpdatesStateChangedEventDelegate = AddressOf priNotifyUpdatesStateChanged

    End Sub

    ''' <summary>
    ''' Backed by deleUpdatesAvailableChangedDelegate; the setter is Protected, so only this class
    ''' and subclasses assign it, normally through InitializeAutoUpdate.
    ''' </summary>
    Public Property UpdatesAvailableChangedDelegate As UpdatesAvailableChangedEventHandler(Of Jallavik.Framework.EventArgs(Of Boolean)) Implements IAutoUpdaterBaseListener.UpdatesAvailableChangedDelegate
        Get
            Return deleUpdatesAvailableChangedDelegate
        End Get
        Protected Set(value As UpdatesAvailableChangedEventHandler(Of Jallavik.Framework.EventArgs(Of Boolean)))
            deleUpdatesAvailableChangedDelegate = value
        End Set
    End Property

    Public Property UpdatesStateChangedEventDelegate As StateChangedEventHandler(Of Jallavik.Framework.EventArgs(Of enDownloaderState)) Implements IAutoUpdaterBaseListener.UpdatesStateChangedEventDelegate
        Get
            Return deleUpdatesStateChangedEventDelegate
        End Get
        Protected Set(value As StateChangedEventHandler(Of Jallavik.Framework.EventArgs(Of enDownloaderState)))
            deleUpdatesStateChangedEventDelegate = value
        End Set
    End Property

#End Region

#Region "Menù"

#Region "Eventi menù"

    ''' <summary>
    ''' Returns False when nothing subscribes to ExecuteUICommand; otherwise raises it with the name
    ''' and value and returns True unless a handler set Cancel. Example: one handler that sets
    ''' Cancel gives False.
    ''' </summary>
    Protected Function OnExecuteUICommand(sender As Object, sName As String, objValue As Object) As Boolean Implements ISupportContextMenuClick.OnExecuteUICommand

        Dim bRet As Boolean = False

        If Me.Events.Item("ExecuteUICommand") IsNot Nothing Then
            Dim oEventArgs As New Jallavik.Framework.UI.Menu.ExecuteUICommandCancelEventArgs(sName, objValue)

            RaiseEvent ExecuteUICommand(sender, oEventArgs)

            bRet = Not oEventArgs.Cancel
        End If

        Return bRet

    End Function

    ''' <summary>
    ''' Handlers are stored in the form's Events list under the key "ExecuteUICommand" and combined
    ''' into one multicast delegate, so they run in subscription order and all share the same event
    ''' args.
    ''' </summary>
    Public Custom Event ExecuteUICommand As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) Implements ISupportContextMenuClickAndOpening.ExecuteUICommand
        AddHandler(value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            Dim oHandler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events.Item("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If oHandler Is Nothing Then
                Me.Events.AddHandler("ExecuteUICommand", value)
            Else
                Me.Events.Item("ExecuteUICommand") = CType([Delegate].Combine(oHandler, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            End If
        End AddHandler
        RemoveHandler(value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            Dim oHandler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events.Item("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If oHandler Is Nothing Then
                Me.Events.RemoveHandler("ExecuteUICommand", value)
            Else
                Me.Events.Item("ExecuteUICommand") = CType([Delegate].Remove(oHandler, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(sender As Object, e As ExecuteUICommandCancelEventArgs)
            Dim oHandler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events.Item("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If oHandler IsNot Nothing Then
                oHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Same pattern as OnExecuteUICommand, but for the DropDownOpeningUICommand event: False with
    ''' no subscribers, otherwise the inverse of Cancel.
    ''' </summary>
    Protected Function OnDropDownOpeningUICommand(sender As Object, sName As String, objValue As Object) As Boolean Implements ISupportContextMenuClickAndOpening.OnDropDownOpeningUICommand

        Dim bRet As Boolean = False

        If Me.Events.Item("DropDownOpeningUICommand") IsNot Nothing Then
            Dim oEventArgs As New Jallavik.Framework.UI.Menu.ExecuteUICommandCancelEventArgs(sName, objValue)

            RaiseEvent DropDownOpeningUICommand(sender, oEventArgs)

            bRet = Not oEventArgs.Cancel
        End If

        Return bRet

    End Function

    ''' <summary>
    ''' Stored under the key "DropDownOpeningUICommand" in the Events list, managed the same way as
    ''' ExecuteUICommand.
    ''' </summary>
    Public Custom Event DropDownOpeningUICommand As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) Implements ISupportContextMenuClickAndOpening.DropDownOpeningUICommand
        AddHandler(value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            Dim oHandler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events.Item("DropDownOpeningUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If oHandler Is Nothing Then
                Me.Events.AddHandler("DropDownOpeningUICommand", value)
            Else
                Me.Events.Item("DropDownOpeningUICommand") = CType([Delegate].Combine(oHandler, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            End If
        End AddHandler
        RemoveHandler(value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            Dim oHandler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events.Item("DropDownOpeningUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If oHandler Is Nothing Then
                Me.Events.RemoveHandler("DropDownOpeningUICommand", value)
            Else
                Me.Events.Item("DropDownOpeningUICommand") = CType([Delegate].Remove(oHandler, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(sender As Object, e As ExecuteUICommandCancelEventArgs)
            Dim oHandler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events.Item("DropDownOpeningUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If oHandler IsNot Nothing Then
                oHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Dispatches File menu commands by e.Name. The result starts as True, so commands that report
    ''' nothing (printer setup, exit) succeed. Unknown names set Managed to False and still return
    ''' True. Any exception returns False, sets Cancel and is logged.
    ''' </summary>
    Protected Overridable Function OnExecuteFileCommand(sender As Object, e As Jallavik.Framework.UI.Menu.ExecuteUICommandCancelEventArgs) As Boolean

        Dim bRet As Boolean = True

        Try

            If e.Name = "mnuFileAddCategory" Then

                ' Add arguments are optional: without them the tag is empty and the parameters are
                ' Nothing; a null Value gives an empty category code.
                Dim oAddArgs As ExecuteAddItemUICommandCancelEventArgs = TryCast(e, ExecuteAddItemUICommandCancelEventArgs)

                Dim sCatCode As String = If(e.Value Is Nothing, String.Empty, e.Value.ToString())
                Dim sTag As String = If(oAddArgs Is Nothing, String.Empty, oAddArgs.Object)
                Dim oParams As Generic.Dictionary(Of String, Object) = If(oAddArgs Is Nothing, Nothing, oAddArgs.Parameters)

                bRet = AddNewItem(sCatCode, sTag, oParams)


                ' The form manager reloads only when the item was added.
                If bRet Then
                    FormManager.FormManager.Current.OnReload()
                End If

            ElseIf e.Name.StartsWith("mnuFileOpen") Then

                ' The panel is chosen by the sender or by a word in the command name, and
                ' activated only while its VisibleState lies between HiddenExplorer and
                ' ExpandedMenu inclusive. The manager then opens whatever the outcome.
                If sender Is Me.PanelAnagrafica OrElse e.Name.Contains("Anagrafica") Then
                    If Me.PanelAnagrafica.VisibleState >= VisualGroupState.HiddenExplorer AndAlso Me.PanelAnagrafica.VisibleState <= VisualGroupState.ExpandedMenu Then
                        Me.PanelAnagrafica.Activate()
                    End If
                ElseIf sender Is Me.PanelEventi OrElse e.Name.Contains("Eventi") Then
                    If Me.PanelEventi.VisibleState >= VisualGroupState.HiddenExplorer AndAlso Me.PanelEventi.VisibleState <= VisualGroupState.ExpandedMenu Then
                        Me.PanelEventi.Activate()
                    End If
                ElseIf sender Is Me.PanelDocumenti OrElse e.Name.Contains("Documenti") Then
                    If Me.PanelDocumenti.VisibleState >= VisualGroupState.HiddenExplorer AndAlso Me.PanelDocumenti.VisibleState <= VisualGroupState.ExpandedMenu Then
                        Me.PanelDocumenti.Activate()
                    End If
                End If


                ' A null Value opens the "Azienda" manager; otherwise the value's text names the
                ' manager.
                bRet = OpenManager(If(e.Value Is Nothing, "Azienda", e.Value.ToString()))

            ElseIf e.Name = "mnuFileReportMateria" Then

                ' OpenDOC returns a tuple whose Item1 is taken as the success flag; the document
                ' id is a GUID made from "Materia".
                bRet = FormManager.FormManager.Current.OpenDOC(New OpenDocFormEventArgs("Materia", StringExtensions.CreateGuid("Materia"))).Item1

            ElseIf e.Name = "mnuFileSaveAll" Then

                ' Any non-negative result from SaveAllDocuments counts as success.
                bRet = SaveAllDocuments() >= 0

            ElseIf e.Name = "mnuFilePrinterSetup" Then
                PrintDialog1.ShowDialog(Me)

            ElseIf e.Name = "mnuFileBackupDatabase" Then

                ' Backup depends on the DBMS type of the current connection: SQLite is exported to
                ' a file, SQLClient and any type ordered after it run the backup wizard, and other
                ' types leave the result True. The event manager is shown only on failure.
                Dim oDBMan As Jallavik.Framework.Data.Sql.clConnectionManager = BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey)

                If oDBMan.DatabaseType = Jallavik.Framework.Data.enDBMSTypes.SQLite Then
                    bRet = ExportToSQLite()
                ElseIf oDBMan.DatabaseType >= Jallavik.Framework.Data.enDBMSTypes.SQLClient Then
                    bRet = BackupDBWizard()
                End If

                If Not bRet Then
                    BaseApp.Current.EventMan.Display()
                End If

            ElseIf e.Name = "mnuFileRestoreDatabase" Then

                ' Restore follows the same type split as backup but does not display the event
                ' manager on failure.
                Dim oDBMan As Jallavik.Framework.Data.Sql.clConnectionManager = BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey)

                If oDBMan.DatabaseType = Jallavik.Framework.Data.enDBMSTypes.SQLite Then
                    bRet = ImportFromSQLite()
                ElseIf oDBMan.DatabaseType >= Jallavik.Framework.Data.enDBMSTypes.SQLClient Then
                    bRet = RestoreDBWizard()
                End If

            ElseIf e.Name = "mnuFileExport" Then
                bRet = ExportToSQLite()

                If Not bRet Then
                    BaseApp.Current.EventMan.Display()
                End If

            ElseIf e.Name = "mnuFileImport" Then
                bRet = ImportFromSQLite()

                If Not bRet Then
                    BaseApp.Current.EventMan.Display()
                End If

            ElseIf e.Name = "mnuFileExit" Then
                BaseApp.Current.Exit()
            Else
                e.Managed = False

            End If

        Catch ex As Exception
            bRet = False
            e.Cancel = True

            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return bRet

    End Function

#End Region

#End Region

#Region "MdiMain"

#End Region

#Region "IAsyncNduja"

#Region "Events"

    ''' <summary>
    ''' Default key status check, which reports NotAvailable without awaiting anything; subclasses
    ''' override it for a real check.
    ''' </summary>
    Protected Overridable Async Function OnNdujaCheckStatusAsync() As Task(Of enNdujaKeyStatus) Implements IAsyncNdujaCheckSupport.OnNdujaCheckStatusAsync

        Return enNdujaKeyStatus.NotAvailable

    End Function

    ''' <summary>
    ''' Runs an update check when an updater exists and the service is not blocked: a GUI spice
    ''' checks with this form as owner at Warning display severity, otherwise the updater checks
    ''' directly with True. Afterwards the update menu and buy button are refreshed. Returns True in
    ''' every case.
    ''' </summary>
    Protected Overridable Async Function OnNdujaCheckUpdatesAsync() As Task(Of Boolean) Implements IAsyncNdujaCheckSupport.OnNdujaCheckUpdatesAsync
        Dim bRet As Boolean = True

        If BaseApp.Current.TasteSpicy IsNot Nothing Then
            If BaseApp.Current.TasteSpicy.AutoUpdater IsNot Nothing AndAlso Not BaseApp.Current.AutoUpdateServiceBlocked Then

                If TypeOf BaseApp.Current.TasteSpicy Is absBaseSpicyGUI Then
                    Dim oSpicyGUI As absBaseSpicyGUI = CType(BaseApp.Current.TasteSpicy, absBaseSpicyGUI)

                    oSpicyGUI.DisplaySeverity = enGlobalLoggerSeverity.Warning

                    Await oSpicyGUI.CheckUpdatesAsync(Me)

                Else

                    Await BaseApp.Current.TasteSpicy.AutoUpdater.CheckUpdatesAsync(True)

                End If

                priRefreshUpdateMenu()
                priInitBuyButton()
            End If
        End If

        Return bRet

    End Function

    ''' <summary>
    ''' Setting this delegate (re)attaches CheckUpdates_Command to Load: it is always removed first,
    ''' so repeated sets leave at most one subscription, and re-added only for a non-null value. The
    ''' getter is Protected.
    ''' </summary>
    Public Overridable Property NdujaCheckStatusAsyncDelegate As NdujaCheckStatusAsyncCancelEventHandler(Of Framework.CancelEventArgs(Of enNdujaKeyStatus)) Implements IAsyncNdujaCheckSupport.NdujaCheckStatusAsyncDelegate
        Protected Get
            Return deleNdujaCheckStatusAsyncDelegate
        End Get
        Set(value As NdujaCheckStatusAsyncCancelEventHandler(Of Framework.CancelEventArgs(Of enNdujaKeyStatus)))
            deleNdujaCheckStatusAsyncDelegate = value

            RemoveHandler Me.Load, AddressOf CheckUpdates_Command

            If deleNdujaCheckStatusAsyncDelegate IsNot Nothing Then
                AddHandler Me.Load, AddressOf CheckUpdates_Command
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same remove-then-add pattern on the check-update menu Click, done only when that menu item
    ''' exists; assigning Nothing unhooks the click.
    ''' </summary>
    Public Overridable Property NdujaCheckUpdatesAsyncDelegate As NdujaCheckUpdatesAsyncCancelEventHandler(Of CancelEventArgs) Implements IAsyncNdujaCheckSupport.NdujaCheckUpdatesAsyncDelegate
        Protected Get
            Return deleNdujaCheckUpdatesAsyncDelegate
        End Get
        Set(value As NdujaCheckUpdatesAsyncCancelEventHandler(Of CancelEventArgs))
            deleNdujaCheckUpdatesAsyncDelegate = value

            If mnuHelpCheckUpdate IsNot Nothing Then
                RemoveHandler mnuHelpCheckUpdate.Click, AddressOf CheckUpdates_Command

                If deleNdujaCheckUpdatesAsyncDelegate IsNot Nothing Then
                    AddHandler mnuHelpCheckUpdate.Click, AddressOf CheckUpdates_Command
                End If
            End If
        End Set
    End Property

#End Region

#Region "Methods"

#Region "Vecchi metodi"

    ''' <summary>
    ''' Synchronous check kept beside the async path; it runs only while
    ''' NdujaCheckUpdatesAsyncDelegate is Nothing, so a click is not handled by both paths. When
    ''' skipped it returns True, otherwise the result of the check call.
    ''' </summary>
    <Obsolete("Utilizzare i metodi dell'interfaccia IAsyncNdujaCheckSupport")>
    Public Function HelpCheckUpdate() As Boolean
        If BaseApp.Current.TasteSpicy IsNot Nothing AndAlso BaseApp.Current.TasteSpicy.AutoUpdater IsNot Nothing AndAlso Not BaseApp.Current.AutoUpdateServiceBlocked AndAlso NdujaCheckUpdatesAsyncDelegate Is Nothing Then

            If TypeOf BaseApp.Current.TasteSpicy Is absBaseSpicyGUI Then
                Dim oSpicyGUI As absBaseSpicyGUI = CType(BaseApp.Current.TasteSpicy, absBaseSpicyGUI)

                oSpicyGUI.DisplaySeverity = enGlobalLoggerSeverity.Warning

                Return oSpicyGUI.CheckUpdates(Me)

            Else

                Return BaseApp.Current.TasteSpicy.AutoUpdater.CheckUpdates(True)

            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' Redraws the buy button when a GUI spice finishes its online key check; other senders are
    ''' ignored.
    ''' </summary>
    <Obsolete("Utilizzare i metodi dell'interfaccia IAsyncNdujaCheckSupport")>
    Private Sub TasteNduja_CheckOnlineNdujaKeyStatusCompleted(sender As Object, e As Framework.EventArgs(Of enNdujaKeyStatus))

        If sender IsNot Nothing AndAlso TypeOf sender Is absBaseSpicyGUI Then
            CType(sender, absBaseSpicyGUI).RefreshToolStripItem(Me.buBuy, 32, "tbrCalendarEmpty")
        End If

    End Sub

#End Region

#End Region

#End Region

End Class
End Namespace
