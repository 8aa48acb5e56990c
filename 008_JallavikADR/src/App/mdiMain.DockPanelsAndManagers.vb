' Builds and tears down the docking layout of the main MDI window, and hosts its document-level
' commands. The form manager's init handlers place the archive panels and the info panel into the
' DockPanel made by InitializeDockPanel. These panels are created lazily. The reset handlers
' detach and close the panels so that the next init creates fresh ones. Forms that expose CRUD
' events feed a shared list of unsaved forms, whose count enables the Save All menu and toolbar
' items. Other members open the browser, the add-item dialog and managers, run backup, restore and
' SQLite migration, and close or save open documents.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.AutoUpdater.Core
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Sql
Imports Jallavik.Framework.UI.Data.Sql
Imports Jallavik.Framework.UI.DockingSuite.Docking
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.FormManager.Enums
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.ADR.Core

Namespace App
Partial Public Class mdiMain
    Implements IAutoUpdaterBaseListener
    Implements ISupportContextMenuClickAndOpening
    Implements IGlobalLoggerExtendedListener

    ''' <summary>
    ''' Prepares the two delegates this form uses as a global logger listener, then registers the
    ''' form with the global logger. Both delegates are assigned before Subscribe is called.
    ''' </summary>
    Public Sub InitializeIndicate()
        ' The log-cleared handler refers to its own delegate field, so that a call arriving off
        ' the UI thread can be re-invoked on the UI thread with the same sender and arguments.
        LogClearedDelegate = Sub(sender As Object, e As EventArgs(Of String))
                                 If Framework.UI.clThreadSafeCalls.InvokeRequired Then
                                     Framework.UI.clThreadSafeCalls.Invoke(LogClearedDelegate, New Object() {sender, e})
                                     Return
                                 End If
                                 ' Clearing the status label's text and image is best effort. Any
                                 ' exception raised here is caught and ignored.
                                 Try
                                     labInfo.Text = String.Empty
                                     labInfo.Image = Nothing
                                 Catch ex As Exception

                                 End Try
                             End Sub
        LogEventTriggeredDelegate = New ExtendedLogEventTriggeredEventHandler(Of ExtendedLogEventArgs)(AddressOf priLogEventTriggered)
        'Attach self to Global Logger
        BaseApp.Current.GlobalLogger.Subscribe(Me)
    End Sub


    ''' <summary>
    ''' Backing field for PanelAnagrafica. It stays Nothing until the property getter first builds
    ''' the panel, and the reset handlers and InitializeDockPanel set it back to Nothing.
    ''' </summary>
    Protected WithEvents frmPanelAnagrafica As frmPanelArchivio
    ''' <summary>
    ''' Lays out the manager docking arrangement. It puts three archive panels in the left dock and
    ''' stacks the info panel under the first of them. It cancels the event when the sender is not a
    ''' DockPanel.
    ''' </summary>
    Private Sub FormManager_eInitDockPanel_Manager(sender As Object,
                                                   e As System.ComponentModel.CancelEventArgs)
        Dim cPane As DockPanel

        If sender IsNot Nothing AndAlso TypeOf sender Is DockPanel Then
            cPane = CType(sender, DockPanel)
            ' The left dock area takes 30% of the dock panel's width.
            cPane.DockLeftPortion = 0.3

            ' Reading each Panel property creates its panel on first use. The three archive panels
            ' therefore share the left dock, in this order.
            PanelAnagrafica.Show(cPane, DockState.DockLeft)
            PanelEventi.Show(cPane, DockState.DockLeft)
            PanelDocumenti.Show(cPane, DockState.DockLeft)
            ' The info panel is split off below the Anagrafica pane and takes 0.33 of that pane's
            ' height. Users cannot re-dock it.
            PanelInfo.Show(PanelAnagrafica.Pane, DockAlignment.Bottom, 0.33)
            PanelInfo.DockHandler.AllowEndUserDocking = False

            ' Anagrafica is brought to the front of the shared left dock once all panels have been
            ' shown.
            PanelAnagrafica.Activate()

        Else
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' A reduced layout: only the Documenti panel, with the info panel below it. The left portion
    ''' is left as the DockPanel already has it.
    ''' </summary>
    Private Sub FormManager_eInitDockPanel_Base(sender As Object,
                                                e As System.ComponentModel.CancelEventArgs)
        Dim cPane As DockPanel

        If sender IsNot Nothing AndAlso TypeOf sender Is DockPanel Then
            cPane = CType(sender, DockPanel)

            PanelDocumenti.Show(cPane, DockState.DockLeft)
            PanelInfo.Show(PanelDocumenti.Pane, DockAlignment.Bottom, 0.33)
            PanelInfo.DockHandler.AllowEndUserDocking = False

            PanelDocumenti.Activate()

        Else
            e.Cancel = True
        End If
    End Sub

    Protected WithEvents frmPanelEventi As frmPanelArchivio
    Protected WithEvents frmPanelDocumenti As frmPanelArchivio
    Protected WithEvents frmPanelInfo As frmPanelIndicate
    ''' <summary>
    ''' Tears down every panel that exists, one at a time. A panel whose backing field is Nothing is
    ''' skipped, so the getter is not called and no new panel is created just to be closed.
    ''' </summary>
    Private Sub FormManager_eResetDockPanel_Manager(sender As Object,
                                                    e As EventArgs)
        If frmPanelAnagrafica IsNot Nothing Then
            ' The panel is detached from the dock panel first. The With block then keeps a
            ' reference to it while the property is cleared. As a result, the next read of
            ' PanelAnagrafica creates a new panel, and the old one is still closed.
            PanelAnagrafica.DockPanel = Nothing
            With PanelAnagrafica
                PanelAnagrafica = Nothing
                ' With HideOnClose turned off, Close disposes the panel instead of only hiding it.
                .HideOnClose = False
                .Close()
            End With
        End If

        If frmPanelEventi IsNot Nothing Then
            PanelEventi.DockPanel = Nothing
            With PanelEventi
                PanelEventi = Nothing
                .HideOnClose = False
                .Close()
            End With
        End If

        If frmPanelDocumenti IsNot Nothing Then
            PanelDocumenti.DockPanel = Nothing
            With PanelDocumenti
                PanelDocumenti = Nothing
                .HideOnClose = False
                .Close()
            End With
        End If

        If frmPanelInfo IsNot Nothing Then
            PanelInfo.DockPanel = Nothing
            With PanelInfo
                PanelInfo = Nothing
                .HideOnClose = False
                .Close()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Same teardown as the manager reset, restricted to the two panels that the base layout shows.
    ''' </summary>
    Private Sub FormManager_eResetDockPanel_Base(sender As Object,
                                                 e As EventArgs)
        If frmPanelDocumenti IsNot Nothing Then
            PanelDocumenti.DockPanel = Nothing
            With PanelDocumenti
                PanelDocumenti = Nothing
                .HideOnClose = False
                .Close()
            End With
        End If

        If frmPanelInfo IsNot Nothing Then
            PanelInfo.DockPanel = Nothing
            With PanelInfo
                PanelInfo = Nothing
                .HideOnClose = False
                .Close()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Every load request for a dock panel layout is cancelled.
    ''' </summary>
    Private Sub FormManager_eLoadDockPanel(sender As Object,
                                           e As System.ComponentModel.CancelEventArgs)
        e.Cancel = True
    End Sub
    ''' <summary>
    ''' Pannello Archivio: Anagrafica
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property PanelAnagrafica() As frmPanelArchivio
        Get
            ' Lazy creation. The ExecuteUICommand handler is attached only when the getter builds
            ' the panel. A panel assigned through the setter is stored as it is, with no handler
            ' added here.
            If frmPanelAnagrafica Is Nothing Then
                frmPanelAnagrafica = New frmPanelArchivio(frmPanelArchivio.enArchiveType.Anagrafica)
                AddHandler frmPanelAnagrafica.ExecuteUICommand, AddressOf mdiMain_ExecuteUICommand
            End If
            Return frmPanelAnagrafica
        End Get
        Protected Set(ByVal Value As frmPanelArchivio)
            frmPanelAnagrafica = Value
        End Set
    End Property
    ''' <summary>
    ''' Pannello Archivio: Eventi
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property PanelEventi() As frmPanelArchivio
        Get
            If frmPanelEventi Is Nothing Then
                frmPanelEventi = New frmPanelArchivio(frmPanelArchivio.enArchiveType.Eventi)
                AddHandler frmPanelEventi.ExecuteUICommand, AddressOf mdiMain_ExecuteUICommand
            End If
            Return frmPanelEventi
        End Get
        Protected Set(ByVal Value As frmPanelArchivio)
            frmPanelEventi = Value
        End Set
    End Property
    ''' <summary>
    ''' Pannello Archivio: Documenti
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property PanelDocumenti() As frmPanelArchivio
        Get
            If frmPanelDocumenti Is Nothing Then
                frmPanelDocumenti = New frmPanelArchivio(frmPanelArchivio.enArchiveType.Documenti)
                AddHandler frmPanelDocumenti.ExecuteUICommand, AddressOf mdiMain_ExecuteUICommand
            End If
            Return frmPanelDocumenti
        End Get
        Protected Set(ByVal Value As frmPanelArchivio)
            frmPanelDocumenti = Value
        End Set
    End Property
    ''' <summary>
    ''' Pannello Archivio: Info
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property PanelInfo() As frmPanelIndicate
        Get
            ' The info panel is built with the string argument as given. Unlike the archive
            ' panels, it gets no ExecuteUICommand handler.
            If frmPanelInfo Is Nothing Then
                frmPanelInfo = New frmPanelIndicate("Indicate.HTML")
            End If
            Return frmPanelInfo
        End Get
        Protected Set(ByVal Value As frmPanelIndicate)
            frmPanelInfo = Value
        End Set
    End Property

    ''' <summary>
    ''' The forms that currently report unsaved changes. The opened-form handler and the closed-form
    ''' handler both update this list, and its count drives whether Save All is enabled. The 10 is
    ''' only an initial capacity.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property UnsavedCRUDEventsConsumers() As List(Of IDataCRUDEvents)
        Get
            If lisUnsavedCRUDEventsConsumers Is Nothing Then
                lisUnsavedCRUDEventsConsumers = New List(Of IDataCRUDEvents)(10)
            End If
            Return lisUnsavedCRUDEventsConsumers
        End Get
    End Property
    ''' <summary>
    ''' Tracks unsaved changes for each newly opened form that implements both IDataCRUDEvents and
    ''' IDataCRUDOperations. Other forms are ignored.
    ''' </summary>
    Private Sub FormManager_eOpenedForm(sender As Object,
                                        e As OpenFormEventArgs)
        Dim cDataCRUDEvents As IDataCRUDEvents
        Dim cDataCRUDOperations As IDataCRUDOperations
        Dim doIsModiStatusChangedEventHandler As EventHandler(Of EventArgs)

        If sender IsNot Nothing AndAlso TypeOf sender Is IDataCRUDEvents AndAlso TypeOf sender Is IDataCRUDOperations Then
            cDataCRUDEvents = CType(sender, IDataCRUDEvents)
            cDataCRUDOperations = CType(sender, IDataCRUDOperations)

            'Adding form's events handler to local event handler
            doIsModiStatusChangedEventHandler = Sub(sender2 As Object, e2 As EventArgs)
                                                    Dim bHasUnsavedStuffs As Boolean = False, _
                                                        bIsChange As Boolean = False

                                                    Try
                                                        ' Example: two forms are modified, so the count is 2
                                                        ' and Save All is enabled. One form is saved and its
                                                        ' IsModi becomes False, so it is removed. The count
                                                        ' drops to 1 and Save All stays enabled.
                                                        If cDataCRUDOperations.IsModi Then
                                                            If Not UnsavedCRUDEventsConsumers.Contains(cDataCRUDEvents) Then
                                                                UnsavedCRUDEventsConsumers.Add(cDataCRUDEvents)
                                                                bIsChange = True
                                                            End If
                                                        ElseIf UnsavedCRUDEventsConsumers.Contains(cDataCRUDEvents) Then
                                                            UnsavedCRUDEventsConsumers.Remove(cDataCRUDEvents)
                                                            bIsChange = True
                                                        End If

                                                        ' The enabled state is recomputed on every event.
                                                        ' The tooltip is refreshed only when the list's
                                                        ' membership actually changed.
                                                        bHasUnsavedStuffs = UnsavedCRUDEventsConsumers.Count > 0
                                                        mnuFileSaveAll.Enabled = bHasUnsavedStuffs
                                                        tbrSaveAll.Enabled = bHasUnsavedStuffs
                                                        If bIsChange Then
                                                            priRefreshSaveAllToolTip()
                                                        End If

                                                    Catch ex As Exception

                                                    End Try
                                                End Sub
            AddHandler cDataCRUDEvents.eIsModiChanged, doIsModiStatusChangedEventHandler
        End If
    End Sub

    ''' <summary>
    ''' Removes a closing form from the unsaved list, so unsaved changes on a closed form no longer
    ''' keep Save All enabled. Only IDataCRUDEvents is needed here.
    ''' </summary>
    Private Sub FormManager_eClosedForm(sender As Object,
                                        e As OpenFormEventArgs)
        Dim cDataCRUDEvents As IDataCRUDEvents
        Dim bHasUnsavedStuffs As Boolean = False, _
            bIsChange As Boolean = False
        If sender IsNot Nothing AndAlso TypeOf sender Is IDataCRUDEvents Then
            cDataCRUDEvents = CType(sender, IDataCRUDEvents)

            If UnsavedCRUDEventsConsumers.Contains(cDataCRUDEvents) Then
                UnsavedCRUDEventsConsumers.Remove(cDataCRUDEvents)
                bIsChange = True
            End If

            bHasUnsavedStuffs = UnsavedCRUDEventsConsumers.Count > 0
            mnuFileSaveAll.Enabled = bHasUnsavedStuffs
            tbrSaveAll.Enabled = bHasUnsavedStuffs
            If bIsChange Then
                priRefreshSaveAllToolTip()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Funzione per inizializzare il DockPanel che conterrà i form figli della MdiChild del MDIMain
    ''' Overridable se si vuole customizzare
    ''' </summary>
    ''' <remarks>
    ''' Se l'applicazione è basata sull'interfaccia utente MDI, è necessario un'unica istanza di dockpanel nel form principale
    ''' in modo da ospitarvi tutte le finestre figlie in ambiente DockingSuite
    ''' </remarks>
    Protected Overridable Sub InitializeDockPanel()
        ' Fresh docking host. Clearing the four panel fields makes the lazy getters build new
        ' panels for this DockPanel, instead of reusing panels bound to a previous one.
        Try
            'Reset delle variabili dei pannelli dedicati alle categorie archivio
            frmPanelAnagrafica = Nothing
            frmPanelEventi = Nothing
            frmPanelDocumenti = Nothing
            frmPanelInfo = Nothing

            Me.cDockPanel = New DockPanel()

            'DockPanel dove la FormManager aprirà i form
            Me.cDockPanel.Name = "cDockPanel"
            Me.cDockPanel.Dock = DockStyle.Fill
            Me.cDockPanel.DockLeftPortion = 0.3
            Me.Controls.Add(Me.cDockPanel)
            ' Index 0 is the top of the z-order, and WinForms docks controls in reverse z-order.
            ' The Fill panel is therefore laid out last and occupies only the space left by the
            ' other docked controls.
            Me.Controls.SetChildIndex(Me.cDockPanel, 0)

            'Applica un tema valido
            Me.cDockPanel.Theme = New Framework.UI.DockingSuite.ThemeVS2015.VS2015BlueTheme()
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Starts Tool Navajo Browser
    ''' </summary>
    Public Function OpenNavajoBrowser(sURL As String) As Boolean
        ' Returns True only after the browser window has been shown or updated.
        Dim bCommandEnabled As Boolean = False

        Try
            ' Exit Function returns the function's default value, False. That result lets GoHome
            ' fall back to its home window.
            If BaseApp.Current.EventMan.IEVersion.Major < 10 Then Exit Function

            ' Only one browser window is kept. An existing one is activated and pointed at the new
            ' URL instead of a second window being opened.
            Dim cForm = priSearchForm(Of frmNavajoBrowser)()
            If cForm Is Nothing Then
                cForm = New frmNavajoBrowser()
                cForm.Text = cForm.TabText
                ' A URL that cannot be parsed makes the Uri constructor throw. That exception is
                ' logged and the function returns False.
                cForm.URL = New Uri(sURL)
                cForm.Show(cDockPanel)
            Else
                cForm.Activate()
                cForm.URL = New Uri(sURL)
            End If
            bCommandEnabled = True
        Catch ex As Exception
            bCommandEnabled = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
        Return bCommandEnabled

    End Function
    Public Sub GoHome()
        ' Where the web browser can't show the dashboard (older than IE 10), the home window opens instead.
        If Not OpenNavajoBrowser("http://navajo.fws/home/dashboard.html") Then
            ' The flag is set before frmMiaHome is force-shown.
            boSyncHome = True
            BaseApp.ForcedShowForm(frmMiaHome)
        End If
    End Sub
    ''' <summary>
    ''' Convenience overloads. Missing arguments become empty strings and Nothing, and all of them
    ''' end up in the four-argument version.
    ''' </summary>
    Public Function AddNewItem() As Boolean
        Return AddNewItem(String.Empty, String.Empty, Nothing)
    End Function
    Public Function AddNewItem(sSelectedCategory As String) As Boolean
        Return AddNewItem(sSelectedCategory, String.Empty, Nothing)
    End Function
    Public Function AddNewItem(sSelectedCategory As String,
                               sSelectedEntity As String) As Boolean
        Return AddNewItem(sSelectedCategory, sSelectedEntity, Nothing)
    End Function

    ''' <summary>
    ''' Opens the add-item dialog with a filter chosen from the current data, then opens the chosen
    ''' entity. If the dialog is not confirmed with OK, the result stays True.
    ''' </summary>
    Public Function AddNewItem(sSelectedCategory As String,
                               sSelectedEntity As String,
                               dicParameters As Dictionary(Of String, Object)) As Boolean
        Dim bResult As Boolean = True
        Dim iCountAzienda As Integer = 0, iCountCons As Integer = 0
        ' When the Manager feature is off, the consultant count is set to 1, so a missing
        ' consultant never restricts the dialog.
        Dim bIsManagerEnabled As Boolean = BaseApp(Of ADRApp).Current.EnabledFeatures.HasFlag(enAppAvailableFeatures.Manager)
        ' The counts are read in a short-lived context that is disposed before the dialog opens.
        Using cContext As Entities.Main.ADRMan = DirectCast(BaseApp.Current.
                                                  ConnectionMan(BaseApp.Current.ConnectionKey).
                                                        DbContextFactory.Create(), Entities.Main.ADRMan)
            iCountAzienda = cContext.Azienda.Count
            If bIsManagerEnabled Then
                iCountCons = cContext.Consulente.Count
            Else
                iCountCons = 1
            End If
        End Using

        ' Filter choice: with no companies and no consultants, only the combined entry is offered.
        ' With no companies, only Azienda.pro is offered. With no consultants, only Consulente.pro
        ' is offered. Otherwise the general item filter applies. Example: Manager is off and there
        ' are 0 companies, so iCountCons is 1 and only Azienda.pro is offered.
        Using cFrmGeneric As New frmAddItem()
        If iCountAzienda = 0 AndAlso iCountCons = 0 Then
            cFrmGeneric.FilterDelegate = Sub(sender As Object, e As CancelEventArgs(Of CALVIVANWindowDescription))
                                             e.Cancel = Not e.Value.Entity = "Azienda.pro;Consulente.pro"
                                         End Sub
        Else
            If iCountAzienda = 0 Then
                cFrmGeneric.FilterDelegate = Sub(sender As Object, e As CancelEventArgs(Of CALVIVANWindowDescription))
                                                 e.Cancel = Not e.Value.Entity = "Azienda.pro"
                                             End Sub
            Else
                If iCountCons = 0 Then
                    cFrmGeneric.FilterDelegate = Sub(sender As Object, e As CancelEventArgs(Of CALVIVANWindowDescription))
                                                     e.Cancel = Not e.Value.Entity = "Consulente.pro"
                                                 End Sub
                Else
                    cFrmGeneric.FilterDelegate = AddressOf frmEntityMigratorConfiguration_FilterItems
                End If
            End If
        End If

        cFrmGeneric.SelectedCategory = sSelectedCategory
        cFrmGeneric.SelectedEntity = sSelectedEntity
        If cFrmGeneric.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' The dialog may change the selection, so the entity is read back from the dialog
            ' before it is opened.
            sSelectedEntity = cFrmGeneric.SelectedEntity
            'Caricamento Managers
            If sSelectedEntity.EndsWith(".doc") Then
                If dicParameters IsNot Nothing AndAlso dicParameters.Count > 0 Then
                    bResult = FormManager.Current.OpenDOC(New OpenDocFormEventArgs(sSelectedEntity, dicParameters)).Item1
                Else
                    bResult = FormManager.Current.OpenDOC(New OpenDocFormEventArgs(sSelectedEntity)).Item1
                End If
            Else
                If dicParameters IsNot Nothing AndAlso dicParameters.Count > 0 Then
                    bResult = FormManager.Current.OpenPRO(Of Form)(New OpenPROFormEventArgs(sSelectedEntity, dicParameters)).Item1
                Else
                    bResult = FormManager.Current.OpenPRO(Of Form)(New OpenPROFormEventArgs(sSelectedEntity)).Item1
                End If
            End If

        End If
        End Using

        Return bResult
    End Function

    <Obsolete("Da eliminare!")>
    Public Function OpenManager(sSelectedEntity As String,
                                ByRef cContext As Entities.Main.ADRMan) As Boolean
        Dim bResult As Boolean = True
        Dim cEventArgs As OpenPROFormEventArgs(Of Framework.Data.Entities.EntityBase, Entities.Main.ADRMan) = Nothing
        Dim sDescription As String = String.Empty
        ' priGetQuery supplies both the dataset and, through its ByRef argument, the description.
        ' When it returns Nothing, nothing is opened and the result stays True.
        Dim cQuery As IEnumerable = priGetQuery(sSelectedEntity, cContext, sDescription)

        If cQuery IsNot Nothing Then
            cEventArgs = New OpenPROFormEventArgs(Of Framework.Data.Entities.EntityBase, Entities.Main.ADRMan)(cContext,
                                                                                                            "DocManager",
                                                                                                            sSelectedEntity,
                                                                                                            BaseApp.Current.GlobalGUID("DocManager"))
            cEventArgs.Description = sDescription
            ' The query is passed to the DocManager under the name of the DatasetCollection enum
            ' member. The caller's context travels with the arguments.
            cEventArgs.Parameters.Add(enDefaultParameters.DatasetCollection.ToString, cQuery)
            bResult = FormManager.Current.OpenDOC(cEventArgs).Item1
        End If

        Return bResult

    End Function
    ''' <summary>
    ''' Opens the DocManager for the given entity without a prepared query or context, using the
    ''' same global GUID key as the other overload.
    ''' </summary>
    Public Function OpenManager(sSelectedEntity As String) As Boolean
        Dim bResult As Boolean = True
        Dim cEventArgs As New OpenPROFormEventArgs("DocManager",
                                                   sSelectedEntity,
                                                   BaseApp.Current.GlobalGUID("DocManager"))

        bResult = FormManager.Current.OpenDOC(cEventArgs).Item1

        Return bResult

    End Function
    ''' <summary>
    ''' Shows the backup wizard modelessly, owned by this form. True means the wizard was shown, not
    ''' that a backup finished. An exception during setup is reported through the event manager and
    ''' gives False.
    ''' </summary>
    Public Function BackupDBWizard() As Boolean
        Dim bCommandEnabled As Boolean = False

        Try
            Dim cBAKForm = New frmWizardBackupDB()

            cBAKForm.OpeningDelegate = AddressOf Me.Backup_Opening
            cBAKForm.ClosingDelegate = Sub(sender As Object, e As EventArgs)
                                       End Sub
            cBAKForm.HelpingDelegate = AddressOf Me.Backup_RequestHelp

            cBAKForm.Show(Me)

            bCommandEnabled = True
        Catch ex As Exception
            BaseApp.Current.EventMan.Generate(ex)
            bCommandEnabled = False
        End Try
        Return bCommandEnabled
    End Function

    ''' <summary>
    ''' Same pattern as the backup wizard. The before-action and after-action hooks wrap the restore
    ''' itself.
    ''' </summary>
    Public Function RestoreDBWizard() As Boolean
        Dim bCommandEnabled As Boolean = False
        Dim cRestoreForm As frmWizardRestoreDB
        Try
            cRestoreForm = New frmWizardRestoreDB()
            cRestoreForm.OpeningDelegate = AddressOf Me.Restore_Opening
            cRestoreForm.ClosingDelegate = Sub(sender As Object, e As EventArgs)
                                           End Sub
            cRestoreForm.HelpingDelegate = AddressOf Me.Restore_RequestHelp
            cRestoreForm.BeforeActionDelegate = AddressOf Me.Restore_BeforeAction
            cRestoreForm.AfterActionDelegate = AddressOf Me.Restore_AfterAction

            cRestoreForm.Show(Me)

            bCommandEnabled = True
        Catch ex As Exception
            BaseApp.Current.EventMan.Generate(ex)
            bCommandEnabled = False
        End Try
        Return bCommandEnabled
    End Function

    ''' <summary>
    ''' Runs before a restore. It keeps asking the user to close every MDI child until none remain
    ''' or the user declines. A child that refuses to close keeps the count above zero, so the
    ''' question is asked again.
    ''' </summary>
    Private Sub Restore_BeforeAction(sender As Object,
                                     e As System.ComponentModel.CancelEventArgs)
        Dim enResult As enMsgBoxResult = enMsgBoxResult.Yes
        ' The condition is re-evaluated after each round of closing. Any answer other than Yes
        ' ends the loop.
        Do While Me.MdiChildren.Length > 0 And enResult = enMsgBoxResult.Yes
            BaseApp.Current.EventMan.Generate(139)
            enResult = BaseApp.Current.EventMan.Display
            If enResult = enMsgBoxResult.Yes Then
                Dim c As Form
                For Each c In Me.MdiChildren
                    c.Close()
                Next
            End If
        Loop
        ' The restore is cancelled if any MDI child is still open.
        e.Cancel = Me.MdiChildren.Length > 0
        If Not e.Cancel Then
            Dim cGlobalLoggerSaver As clGlobalLoggerSaver = CType(BaseApp.Current, ADRApp).GlobalLoggerSaver
            ' The saver mode is switched only when the saver is the extended type. Docking is
            ' reset only when the restore is allowed to go ahead.
            If cGlobalLoggerSaver IsNot Nothing AndAlso TypeOf cGlobalLoggerSaver Is clGlobalLoggerSaverExtended Then
                cGlobalLoggerSaver.SaverMode = enGlobalLoggerSaverMode.OnNewEntries
            End If
            FormManager.Current.OnResetDockPanel()
        End If
    End Sub

    Private Sub Restore_AfterAction(sender As Object,
                                    e As EventArgs(Of enRANUActionStatus))
        ' The UI is rebuilt only for a completed restore. FormManager is re-initialised on the
        ' existing dock panel and the dashboard is reopened only when RunUpdates returns True.
        ' Errors here are reported, and a failure leaves the panels reset.
        If e.Value = enRANUActionStatus.OK Then
            Try
                Dim cApp As ADRApp = CType(BaseApp.Current, ADRApp)
                ' The splash screen is turned off before RunUpdates runs.
                cApp.ShowSplashScreen = False
                If cApp.RunUpdates() Then
                    FormManager.Current.Init(Me.cDockPanel)
                    Me.GoHome()
                End If
            Catch ex As Exception
                BaseApp.Current.EventMan.Generate(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Runs a migration with the current connection as the first connection argument and Nothing as
    ''' the second. The UI command delegate is installed only for the duration of the Migrate call.
    ''' </summary>
    Public Function ExportToSQLite() As Boolean
        Dim bResult As Boolean = False

        With FormManager(Of Core.WinManager.WinManager).Current
            .ExecuteDelegate = AddressOf frmEntityMigratorConfiguration_ExecuteUICommand
            bResult = .Migrate(Me,
                               BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey),
                               Nothing)
            ' The delegate is cleared so that later uses of the manager do not keep routing to
            ' this form's handler.
            .ExecuteDelegate = Nothing
        End With

        Return bResult
    End Function
    ''' <summary>
    ''' The mirror of the export: the current connection is the second argument. Open forms are
    ''' reloaded only after a successful migration.
    ''' </summary>
    Public Function ImportFromSQLite() As Boolean
        Dim bResult As Boolean = False

        With FormManager(Of Core.WinManager.WinManager).Current
            .ExecuteDelegate = AddressOf frmEntityMigratorConfiguration_ExecuteUICommand
            bResult = .Migrate(Me,
                               Nothing,
                               BaseApp.Current.ConnectionMan(BaseApp.Current.ConnectionKey))
            .ExecuteDelegate = Nothing
            If bResult Then
                .OnReload()
            End If

        End With

        Return bResult
    End Function
    ''' <summary>
    ''' Returns True when no documents are open, either from the start or after closing them. A
    ''' document that cancels its own close leaves the result False.
    ''' </summary>
    Public Function CloseDocuments() As Boolean
        Dim bResult As Boolean = False

        Try
            ' A snapshot array is iterated, so closing documents does not change the collection
            ' being looped over.
            Dim cDocuments = cDockPanel.DocumentsToArray
            If cDocuments IsNot Nothing AndAlso
                        cDocuments.Length > 0 Then
                Dim i As Integer
                For i = 0 To cDocuments.Length - 1
                    If cDocuments(i) IsNot Nothing Then
                        If TypeOf cDocuments(i) Is DockContent Then
                            CType(cDocuments(i), Form).Close()
                        End If
                    End If
                Next

                ' The dock panel is queried again to see whether every close actually succeeded.
                cDocuments = cDockPanel.DocumentsToArray
                If cDocuments IsNot Nothing AndAlso
                    cDocuments.Length > 0 Then
                    'Tutto deve essere chiuso
                    bResult = False
                Else
                    bResult = True
                End If
            Else
                'Non ci sono documenti aperti
                bResult = True
            End If

        Catch ex As Exception
            bResult = False
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return bResult
    End Function

    ''' <summary>
    ''' Saves every modified CRUD form and returns how many saves succeeded. Example: three modified
    ''' forms with one failed save returns 2. For a failed save, whatever message the event manager
    ''' holds is displayed. An exception is logged, and the loop continues with the next form.
    ''' </summary>
    Public Function SaveAllDocuments() As Integer
        Dim iResult As Integer = 0
        For Each c As Form In MdiChildren
            If TypeOf c Is IDataCRUDOperations Then
                Try
                    With CType(c, IDataCRUDOperations)
                        If .IsModi Then
                            Dim bSaveResult As Boolean = False
                            ' The wait cursor is shown only while UpdateItem runs. Forms without
                            ' pending changes are not saved.
                            Using New Framework.UI.clWaitCursor()
                                bSaveResult = .UpdateItem()
                            End Using
                            If bSaveResult Then
                                iResult += 1
                            Else
                                BaseApp.Current.EventMan.Display()
                            End If
                        End If
                    End With
                Catch ex As Exception
                    BaseApp.Current.GlobalLogger.Append(ex)
                End Try
            End If
        Next
        ' MDI children also appear in Application.OpenForms, so this second pass skips them to
        ' keep a form from being saved twice.
        For Each c As Form In Application.OpenForms
            If TypeOf c Is IDataCRUDOperations AndAlso c.MdiParent IsNot Me Then
                Try
                    With CType(c, IDataCRUDOperations)
                        If .IsModi Then
                            Dim bSaveResult As Boolean = False
                            Using New Framework.UI.clWaitCursor()
                                bSaveResult = .UpdateItem()
                            End Using
                            If bSaveResult Then
                                iResult += 1
                            Else
                                BaseApp.Current.EventMan.Display()
                            End If
                        End If
                    End With
                Catch ex As Exception
                    BaseApp.Current.GlobalLogger.Append(ex)
                End Try
            End If
        Next

        Return iResult
    End Function

End Class
End Namespace
