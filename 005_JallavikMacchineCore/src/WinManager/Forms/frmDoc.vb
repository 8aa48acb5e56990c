' Provides a base docked document form that loads one record of a data table into a DataSet, binds
' tagged controls to it, validates the edited fields and writes the changes back. Init creates the
' DataObjectFactory, the DataSet and the BindingSource. Sync fills the DataSet through a
' "DOC.Sync" command built from DataMemberTable and Parameters.ObjectGUID, then binds the
' controls. UpdateItem validates the bound fields and saves through a "DOC.Update" command. Each
' step raises cancellable events kept in the component Events list, so subscribers can veto it or
' adjust the command. Menu and toolbar items built from layout keys send their clicks through
' ExecuteUICommand to save, print, preview, export or share via the report manager.
' IsModiChangedDelegate carries modification changes back to the Save items.
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Events
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.FormManager.Enums
Imports Jallavik.Framework.UI.FormManager
Imports Jallavik.Framework.UI.FormManager.Interfaces
Imports Jallavik.Framework.UI.Reports
Imports Jallavik.Framework.UI.Reports.Enums
Imports Jallavik.Framework.UI.Reports.Events
Imports Jallavik.Framework.UI.Reports.Interfaces
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.UI.Users
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.DockingSuite
Imports Jallavik.Framework.UI.Data
Imports Jallavik.Framework.UI
Imports Jallavik.Macchine.Datasets

Namespace WinManager.Forms
    Partial Public Class frmDoc
        Implements ISupportContextMenuClickAndOpening
        Implements IDataCRUDOperations
        Implements IFactoryConsumer
        Implements IFactoryConsumerState
        Implements IFormManagerSupport(Of OpenDocFormEventArgs)
        Implements IUserSupportInterface
        Implements IReportSystemSupportBase
        Implements IReportSystemSupportExtended

        ''' <summary>
        ''' Builds the form in a fixed order. The CRUD flags are reset first. InitializeComponent
        ''' then creates barMenu, barMain and the other designer controls, which InitializeCommands
        ''' fills with items. Authorization state and command wiring are skipped in design mode, so
        ''' the designer neither builds menus nor reaches BaseApp services.
        ''' </summary>
        Public Sub New()
            InitializeCRUDOperations()
            InitializeComponent()
            If Not BaseApp.DesignMode Then
                InitializeMultiUser()
                InitializeCommands()
            End If
        End Sub

#Region "Events"

#Region "Commands"

        ''' <summary>
        ''' Custom event that keeps its handler chain in the component's Events list under the key
        ''' "ExecuteUICommand", instead of in a compiler-generated field. The form subscribes its
        ''' own frmDoc_ExecuteUICommand in InitializeCommands. Other subscribers join the same chain
        ''' and are invoked in order, and they can use e.Managed and e.Cancel to coordinate.
        ''' </summary>
        Public Custom Event ExecuteUICommand As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) Implements ISupportContextMenuClickAndOpening.ExecuteUICommand
            AddHandler(value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                ' Reads the current chain first, so a new handler either starts the list through
                ' Events.AddHandler or is merged into the existing delegate with Delegate.Combine.
                Dim d As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                If d Is Nothing Then
                    Me.Events.AddHandler("ExecuteUICommand", value)
                Else
                    Me.Events("ExecuteUICommand") = CType([Delegate].Combine(d, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                ' Removal mirrors adding: when a chain exists, Delegate.Remove drops the last
                ' matching registration of the handler from it.
                Dim d As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                If d Is Nothing Then
                    Me.Events.RemoveHandler("ExecuteUICommand", value)
                Else
                    Me.Events("ExecuteUICommand") = CType([Delegate].Remove(d, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As ExecuteUICommandCancelEventArgs)
                ' The chain is read again at raise time, so handlers added or removed up to that
                ' moment are honoured; with no subscribers nothing is invoked.
                Dim d As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Same storage scheme as ExecuteUICommand under the key "DropDownOpeningUICommand". It is
        ''' raised when a menu drop-down is about to open. The form's own handler for it has an
        ''' empty body, so any effect comes from other subscribers.
        ''' </summary>
        Public Custom Event DropDownOpeningUICommand As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) Implements ISupportContextMenuClickAndOpening.DropDownOpeningUICommand
            AddHandler(value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                Dim d As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("DropDownOpeningUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                If d Is Nothing Then
                    Me.Events.AddHandler("DropDownOpeningUICommand", value)
                Else
                    Me.Events("DropDownOpeningUICommand") = CType([Delegate].Combine(d, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                Dim d As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("DropDownOpeningUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                If d Is Nothing Then
                    Me.Events.RemoveHandler("DropDownOpeningUICommand", value)
                Else
                    Me.Events("DropDownOpeningUICommand") = CType([Delegate].Remove(d, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As ExecuteUICommandCancelEventArgs)
                Dim d As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("DropDownOpeningUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Returns True only when at least one handler is registered and, after all of them have
        ''' run, e.Cancel is still False. With no subscribers it returns False without creating any
        ''' arguments. For example, a "tbrSave" click whose UpdateItem fails gets Cancel set by
        ''' frmDoc_ExecuteUICommand, so this returns False.
        ''' </summary>
        Protected Function OnExecuteUICommand(sender As Object, sName As String, objValue As Object) As Boolean Implements ISupportContextMenuClickAndOpening.OnExecuteUICommand
            Dim boRet As Boolean = False
            If Not Me.Events("ExecuteUICommand") Is Nothing Then
                Dim e As New ExecuteUICommandCancelEventArgs(sName, objValue)
                RaiseEvent ExecuteUICommand(sender, e)
                boRet = Not e.Cancel
            End If
            Return boRet
        End Function
        ''' <summary>
        ''' Same contract as OnExecuteUICommand for the drop-down opening event: False with no
        ''' subscribers, otherwise the negation of the final Cancel flag.
        ''' </summary>
        Protected Function OnDropDownOpeningUICommand(sender As Object, sName As String, objValue As Object) As Boolean Implements ISupportContextMenuClickAndOpening.OnDropDownOpeningUICommand
            Dim boRet As Boolean = False
            If Not Me.Events("DropDownOpeningUICommand") Is Nothing Then
                Dim e As New ExecuteUICommandCancelEventArgs(sName, objValue)
                RaiseEvent DropDownOpeningUICommand(sender, e)
                boRet = Not e.Cancel
            End If
            Return boRet
        End Function

#Region "Errori Custom"

#End Region

#End Region

#End Region

#Region "Menu"

        ''' <summary>
        ''' References to the Save menu item and the Save toolbar button. proDisableButtons finds
        ''' them by name and keeps them here, so frmDoc_isModiChanged can toggle them without
        ''' searching the bars again. Both stay Nothing until proDisableButtons has run.
        ''' </summary>
        Private mnuFileSave As System.Windows.Forms.ToolStripMenuItem
        Private tbrSave As System.Windows.Forms.ToolStripButton

        ''' <summary>
        ''' Layout key handed to clContextMenuManager.CreateItems when the menu bar is built in
        ''' InitializeCommands. Derived forms override it to get their own menu entries.
        ''' </summary>
        Public Overridable ReadOnly Property MenuLayout As String
            Get
                Return "DOC.MENU"
            End Get
        End Property

        ''' <summary>
        ''' Layout key for the main toolbar items, used the same way as MenuLayout. Derived forms
        ''' override it to change the toolbar.
        ''' </summary>
        Public Overridable ReadOnly Property BarLayout As String
            Get
                Return "DOC.BAR"
            End Get
        End Property

        ''' <summary>
        ''' Sets the initial state of the File menu and toolbar. Save is enabled only while the
        ''' record is modified and controls are enabled. Export, print, preview and share items are
        ''' switched off when no ReportManager is set. This method never turns report items back on.
        ''' Any exception, including a missing "mnuFile" entry (which leaves the local Nothing), is
        ''' only logged. frmDoc_Load calls it after it may have disabled the controls, so a record
        ''' that did not sync starts with Save off.
        ''' </summary>
        Protected Overridable Sub proDisableButtons()
            Try
                If Not BaseApp.DesignMode Then
                    Dim it As System.Windows.Forms.ToolStripItem
                    'File
                    Dim mnuFile As Windows.Forms.ToolStripMenuItem = barMenu.Items("mnuFile")
                    ' Items are matched by Name, so renaming an item in a layout silently drops it
                    ' from this state handling.
                    For Each it In mnuFile.DropDownItems
                        Select Case it.Name
                            Case "mnuFileSave"
                                ' Keeps the found item for frmDoc_isModiChanged. If the menu has
                                ' no "mnuFileSave", the field stays Nothing and later modification
                                ' changes skip it.
                                mnuFileSave = it
                                If Not mnuFileSave Is Nothing Then
                                    mnuFileSave.Enabled = Me.isModi AndAlso Me.EnableControls
                                End If
                            Case "mnuFileExport", "mnuFilePrint", "mnuFilePrintPreview", "mnuFileShare"
                                ' Only disables when there is no report manager; items keep
                                ' whatever Enabled value the layout gave them otherwise.
                                If Me.ReportManager Is Nothing Then
                                    it.Enabled = False
                                End If
                        End Select
                    Next
                    For Each it In barMain.Items
                        Select Case it.Name
                            Case "tbrSave"
                                ' Same caching for the toolbar Save button, used later when the
                                ' modification state changes.
                                tbrSave = it
                                If Not tbrSave Is Nothing Then
                                    tbrSave.Enabled = Me.isModi AndAlso Me.EnableControls
                                End If
                            Case "tbrExport", "tbrPrint", "tbrPrintPreview", "tbrShare"
                                If Me.ReportManager Is Nothing Then
                                    it.Enabled = False
                                End If
                        End Select
                    Next
                End If
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Sub

        Private Sub frmDoc_DropDownOpeningUICommand(sender As Object, e As ExecuteUICommandCancelEventArgs)
        End Sub

        ''' <summary>
        ''' Target of IsModiChangedDelegate, which Init sets. Row changes, successful saves and
        ''' field edits all reach it through that delegate. It recomputes the Save enabled state
        ''' from isModi, which reads DataSet.HasChanges live, together with EnableControls.
        ''' Exceptions are swallowed without logging, so a failure here leaves the buttons as they
        ''' were.
        ''' </summary>
        Private Sub frmDoc_isModiChanged(sender As Object, e As EventArgs)
            Try
                If Not mnuFileSave Is Nothing Then
                    mnuFileSave.Enabled = Me.isModi AndAlso Me.EnableControls
                End If
                If Not tbrSave Is Nothing Then
                    tbrSave.Enabled = Me.isModi AndAlso Me.EnableControls
                End If
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Handles the form's own commands by item name, where the menu and toolbar variants share
        ''' a case. e.Managed is checked first so a command already taken by an earlier subscriber
        ''' is not run twice. It is set to True up front and reset to False for unknown names, so
        ''' later subscribers can still handle those. When e.Value is set, its string form is
        ''' treated as a report class name and passed to the overloads that take sNomeClasse.
        ''' </summary>
        Private Sub frmDoc_ExecuteUICommand(sender As Object, e As ExecuteUICommandCancelEventArgs)
            If Not e.Managed Then

                ' Starts at True so unknown commands, and a save with nothing modified, do not end
                ' up cancelled.
                Dim boRet As Boolean = True
                Dim boForzaDisplay As Boolean = False

                e.Managed = True
                Select Case e.Name
                    Case "mnuFileSave", "tbrSave"
                        ' Save runs only when there are pending changes; otherwise boRet stays
                        ' True and the command counts as successful without touching the database.
                        If Me.isModi Then
                            ' Only a save shows pending event-manager messages on failure; failed
                            ' report commands set Cancel without displaying anything here.
                            boForzaDisplay = True
                            ' The wait cursor covers the whole UpdateItem call, including
                            ' validation and the database update, and is scoped by the Using
                            ' block.
                            Using New clWaitCursor
                                boRet = Me.UpdateItem
                            End Using
                        End If
                    Case "mnuFileExport", "tbrExport"
                        ' With no value, the parameterless overload lets the report manager choose
                        ' the report through ChooseReportExtended; with a value, the named report
                        ' class is used.
                        If e.Value Is Nothing Then
                            boRet = Me.ExportMe
                        Else
                            boRet = Me.ExportMe(e.Value.ToString)
                        End If
                    Case "mnuFilePrint", "tbrPrint"
                        If e.Value Is Nothing Then
                            boRet = Me.PrintMe
                        Else
                            boRet = Me.PrintMe(e.Value.ToString)
                        End If
                    Case "mnuFilePrintPreview", "tbrPrintPreview"
                        If e.Value Is Nothing Then
                            boRet = Me.PrintPreview
                        Else
                            boRet = Me.PrintPreview(e.Value.ToString)
                        End If
                    Case "mnuFileShare", "tbrShare"
                        If e.Value Is Nothing Then
                            boRet = Me.ShareMe
                        Else
                            boRet = Me.ShareMe(e.Value.ToString)
                        End If
                    Case Else
                        e.Managed = False
                End Select
                ' The operation result becomes the event's Cancel flag, which OnExecuteUICommand
                ' turns back into its Boolean return.
                If Not boRet Then
                    e.Cancel = True
                    If boForzaDisplay Then
                        ' Shows the messages generated during UpdateItem, such as the validation
                        ' text from proERRValidation or the save error from proErrUpdateItem.
                        BaseApp.Current.EventMan.Display()
                    End If
                Else
                    e.Cancel = False
                End If
            End If
        End Sub

        ''' <summary>
        ''' Detaches the three handlers that InitializeCommands attached, including this one, so the
        ''' closing form stops reacting to commands and this cleanup runs only once.
        ''' </summary>
        Private Sub frmDoc_FormClosed_Commands(sender As Object, e As FormClosedEventArgs)
            RemoveHandler Me.DropDownOpeningUICommand, AddressOf frmDoc_DropDownOpeningUICommand
            RemoveHandler Me.ExecuteUICommand, AddressOf frmDoc_ExecuteUICommand
            RemoveHandler Me.FormClosed, AddressOf frmDoc_FormClosed_Commands
        End Sub

        ''' <summary>
        ''' Subscribes the command handlers, then adds the generated menu items, toolbar items and
        ''' tab context menu. Items are created with the form as their owner, which is how their
        ''' clicks can reach ExecuteUICommand. If building any of them throws, the handlers are
        ''' removed again and the error is logged, so a half-built form does not respond to
        ''' commands. The constructor calls this only outside design mode, after
        ''' InitializeComponent.
        ''' </summary>
        Private Sub InitializeCommands()
            'Commands
            Try
                'handler
                AddHandler Me.DropDownOpeningUICommand, AddressOf frmDoc_DropDownOpeningUICommand
                AddHandler Me.ExecuteUICommand, AddressOf frmDoc_ExecuteUICommand
                AddHandler Me.FormClosed, AddressOf frmDoc_FormClosed_Commands

                'Contextual menu
                Dim mnuListToAdd As ToolStripItem() = clContextMenuManager.CreateItems(Me.MenuLayout, Nothing, Me)
                ' Both arrays come from the same manager, keyed by the overridable layout names,
                ' so a derived form changes its bars by overriding MenuLayout and BarLayout.
                Dim mnuListBarToAdd As ToolStripItem() = clContextMenuManager.CreateItems(Me.BarLayout, Nothing, Me)
                'Aggiungo al form principale
                If mnuListToAdd IsNot Nothing AndAlso mnuListToAdd.Length > 0 Then
                    ' Null or empty arrays are skipped so a layout with no entries leaves the
                    ' designer bar untouched.
                    Me.barMenu.Items.AddRange(mnuListToAdd)
                End If
                If mnuListBarToAdd IsNot Nothing AndAlso mnuListBarToAdd.Length > 0 Then
                    Me.barMain.Items.AddRange(mnuListBarToAdd)
                End If
                ' The docked tab's context menu always uses the fixed "DOC.DOCK" layout, whatever
                ' MenuLayout returns.
                Me.TabPageContextMenuStrip = clContextMenuManager.CreateStrip("DOC.DOCK", Nothing, Me)
            Catch ex As Exception
                'remove handler
                RemoveHandler Me.DropDownOpeningUICommand, AddressOf frmDoc_DropDownOpeningUICommand
                RemoveHandler Me.ExecuteUICommand, AddressOf frmDoc_ExecuteUICommand
                RemoveHandler Me.FormClosed, AddressOf frmDoc_FormClosed_Commands

                'handle exception and append to the default logger
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Sub
#End Region

#Region "DataSource Operations"

#Region "eventi"

#End Region

#Region "variabili"

#End Region

#Region "Interfaccia"

        ''' <summary>
        ''' Set to True only by Init after eInitExternal has not vetoed it. Init, Sync and
        ''' UpdateItem all test it before doing any work.
        ''' </summary>
        Public Overridable Property isInit As Boolean Implements IDataCRUDOperations.isInit, IFactoryConsumerState.IsInit
            Get
                Return boIsInit
            End Get
            Protected Set(ByVal value As Boolean)
                boIsInit = value
            End Set
        End Property

        ''' <summary>
        ''' Newness is derived rather than stored. It is True when Parameters is Nothing or when its
        ''' ObjectGUID is Guid.Empty. The setter stores nothing, so the value always follows
        ''' Parameters.
        ''' </summary>
        Public Overridable Property isNew As Boolean Implements IDataCRUDOperations.isNew, IFactoryConsumerState.isNew
            Get
                Dim boIsNew As Boolean = True
                If Not Me.Parameters Is Nothing Then
                    boIsNew = Me.Parameters.ObjectGUID = Guid.Empty
                End If
                Return boIsNew
            End Get
            Set(ByVal value As Boolean)

            End Set
        End Property

        ''' <summary>
        ''' Set to True after a successful Fill in Sync and to False when Sync throws. frmDoc_Load
        ''' uses it to decide whether controls start disabled.
        ''' </summary>
        Public Overridable Property isSync As Boolean Implements IDataCRUDOperations.isSync, IFactoryConsumerState.isSync
            Get
                Return boIsSync
            End Get
            Protected Set(value As Boolean)
                If value <> boIsSync Then
                    boIsSync = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' True when the DataSet holds pending row changes, or when the private flag has been set
        ''' by OnChangedFieldValue. The flag covers an edit still open in the BindingSource, which
        ''' does not mark the row changed until EndEdit. The result is False while no DataSet
        ''' exists. UpdateItem clears the flag only after a successful save or when nothing is left
        ''' pending.
        ''' </summary>
        Public Overridable Property isModi As Boolean Implements IDataCRUDOperations.isModi, IFactoryConsumerState.isModi
            Get
                If ConsumerDataSource Is Nothing Then
                    Return False
                Else
                    Return ConsumerDataSource.HasChanges Or boIsModi
                End If
            End Get
            Protected Set(value As Boolean)
                boIsModi = value
            End Set
        End Property

        ''' <summary>
        ''' True when any table contains a row in the Deleted state, or when the private flag was
        ''' set by a subclass. Like isModi, it is False before a DataSet exists.
        ''' </summary>
        Public Overridable Property IsDel As Boolean Implements IDataCRUDOperations.isDel, IFactoryConsumerState.IsDel
            Get
                If ConsumerDataSource Is Nothing Then
                    Return False
                Else
                    Return ConsumerDataSource.HasChanges(DataRowState.Deleted) Or boIsDel
                End If
            End Get
            Protected Set(value As Boolean)
                boIsDel = value
            End Set
        End Property

        ''' <summary>
        ''' Initialises once: a second call returns the stored result immediately. Factory and
        ''' DataSet are created only if a subclass has not already supplied them. The modification
        ''' handler is then attached and eInitExternal is raised. When a subscriber cancels it, no
        ''' BindingSource is made and isInit stays False, so Sync and UpdateItem do nothing.
        ''' </summary>
        Public Overridable Function Init() As Boolean Implements IDataCRUDOperations.Init, IFactoryConsumerState.proInit
            If Me.isInit Then
                Return Me.isInit
            End If
            If Me.factory Is Nothing Then
                ' Both constructor arguments come from overridable properties that default to
                ' empty strings, so derived forms must provide them for the factory to find its
                ' configuration.
                Me.factory = New DataObjectFactory(FactoryConfiguration, FactoryDataPath)
            End If
            If Me.ConsumerDataSource Is Nothing Then
                Me.ConsumerDataSource = New DataSet
            End If
            ' IsModiChangedDelegate's setter combines delegates, so this call adds
            ' frmDoc_isModiChanged to any handlers already registered there.
            Me.IsModiChangedDelegate = New EventHandler(Of EventArgs)(AddressOf frmDoc_isModiChanged)
            If Me.OnInitExternal Then
                ' The BindingSource points at the table named by DataMemberTable inside the
                ' DataSet. proLoopBind binds every tagged control to it, and UpdateItem calls
                ' EndEdit on it.
                Me.bsOggetto = New BindingSource
                Me.bsOggetto.DataSource = Me.ConsumerDataSource()
                Me.bsOggetto.DataMember = Me.DataMemberTable()
                Me.isInit = True
            Else
                Return Me.isInit
            End If
            Return Me.isInit
        End Function

        Public Overridable Function NewItem() As Boolean Implements IDataCRUDOperations.NewItem, IFactoryConsumerState.NewItem
            Return False
        End Function

        ''' <summary>
        ''' Loads the record. It requires isInit, and eBeforeSync must not cancel. A data object for
        ''' DataMemberTable is created along with a command named "DOC.Sync" plus the table name, so
        ''' table "Progetto" gives "DOC.SyncProgetto". The command carries Parameters.ObjectGUID and
        ''' the tables to fill, which are the main table and "Statistiche". eSync handlers can
        ''' adjust both before Fill. The return value is whatever eAfterSync reports, not the Fill
        ''' result itself.
        ''' </summary>
        Public Overridable Function Sync() As Boolean Implements IDataCRUDOperations.Sync, IFactoryConsumerState.Sync
            Dim boRet As Boolean = False
            Dim myERR As Exception = Nothing
            Try
                If Me.isInit AndAlso Me.OnBeforeSync Then
                    Dim dObj As IDataObject(Of DataSet) = Me.factory.Create(Of DataSet)(Me.DataMemberTable)
                    Dim strCommand As String = String.Format("DOC.Sync{0}", Me.DataMemberTable)
                    ' Parameters must be set before Sync, because ObjectGUID is read here without
                    ' a null check; the command is disposed when Fill finishes.
                    Using cmdPar As New DataObjectCommand(strCommand, Me.Parameters.ObjectGUID, {Me.DataMemberTable, "Statistiche"})
                        Me.OnSync(cmdPar, dObj)
                        dObj.Fill(Me.ConsumerDataSource, cmdPar)
                    End Using
                    Me.isSync = True
                    ' Binding happens after Fill so the BindingSource already sees the table and
                    ' its columns; proBindControls binds only on its first call.
                    Me.proBindControls()
                    boRet = Me.OnAfterSync
                    Me.proUpdateTitle()
                    ' Row change handlers are attached only after loading and binding, so filling
                    ' the DataSet does not report modifications.
                    Me.proDSTablesAddRemoveEventHandlers(True)
                End If
            Catch ex As Exception
                Me.isSync = False
                myERR = ex
            Finally
                ' Runs for skipped syncs too. When the preconditions fail, no exception exists and
                ' proErrSync(Nothing) returns False, so nothing is generated. When Fill throws,
                ' the exception is turned into an event-manager message that callers may display.
                If Not Me.isSync Then
                    Me.proErrSync(myERR)
                End If
            End Try
            Return boRet
        End Function

        ''' <summary>
        ''' Saves the record. It runs only when the form is initialised and something is modified.
        ''' Row change notifications are muted during the save and re-attached afterwards. The steps
        ''' then follow in order: field validation, EndEdit to commit the pending BindingSource
        ''' edit, the eBeforeUpdate veto, and the update through a "DOC.Update" plus table-name
        ''' command keyed by ObjectGUID. eAfterUpdate runs and sets the result only when the update
        ''' raised no reported exception and was not cancelled.
        ''' </summary>
        Public Function UpdateItem() As Boolean Implements IDataCRUDOperations.UpdateItem, IFactoryConsumerState.UpdateItem
            Dim boRet As Boolean = False
            If Me.isInit AndAlso Me.isModi Then
                ' Detaching first keeps the writes made during validation and update from firing
                ' frmDoc_isModiChanged repeatedly.
                Me.proDSTablesAddRemoveEventHandlers(False)
                If Me.proLoopValidation Then
                    ' Commits the row being edited through the bindings, so the DataSet's row
                    ' states include the latest control values before Update reads them.
                    Me.bsOggetto.EndEdit()
                    If Me.OnBeforeUpdate Then
                        Dim dObj As IDataObject(Of DataSet) = Me.factory.Create(Of DataSet)(Me.DataMemberTable)
                        Dim strCommand As String = String.Format("DOC.Update{0}", Me.DataMemberTable)
                        Using cmdPar As New DataObjectCommand(strCommand, Me.Parameters.ObjectGUID, {Me.DataMemberTable, "Statistiche"})
                            'dynamic variable
                            Dim boCancel As Boolean = True
                            'ExceptionThrownEventHandler
                            Dim ehExThrown As New ExceptionThrownEventHandler(Of ExceptionThrownEventArgs)(
                                Sub(sender As DataObjectCommand, e As ExceptionThrownEventArgs)
                                    ' Exceptions raised by the command are reported through
                                    ' proErrUpdateItem; only when a message was actually generated
                                    ' is the after-update step skipped.
                                    If Me.proErrUpdateItem(e.Exception) Then
                                        boCancel = False
                                    End If
                                End Sub)
                            ' Marks the command as keyed on a single item rather than a collection
                            ' before handlers and the update see it.
                            cmdPar.KeyType = enKeyType.Item
                            AddHandler cmdPar.ExceptionThrown, ehExThrown
                            ' eUpdate handlers receive the same command and data object that
                            ' Update uses next, so changes they make take effect in the save.
                            Me.OnUpdate(cmdPar, dObj)
                            dObj.Update(Me.ConsumerDataSource(), cmdPar)
                            If boCancel AndAlso Not cmdPar.Canceled Then
                                boRet = Me.OnAfterUpdate()
                            End If
                        End Using
                    End If
                End If
                ' Re-attached whether validation, the veto or the update succeeded or not, so
                ' later edits are tracked again.
                Me.proDSTablesAddRemoveEventHandlers(True)
            End If
            ' Clears the modified flag after a successful save, or when the DataSet has nothing
            ' left pending. It then notifies the delegate so the Save items refresh. For example,
            ' if validation fails while rows are still changed, the flag is kept and Save stays
            ' enabled.
            If boRet OrElse Not Me.ConsumerDataSource.HasChanges Then
                Me.boIsModi = False
                If Not Me.IsModiChangedDelegate Is Nothing Then
                    Me.IsModiChangedDelegate.Invoke(Me, EventArgs.Empty)
                End If
            End If
            Return boRet
        End Function

        ''' <summary>
        ''' Used by FormClosing to ask about unsaved work. It generates message 200 only while
        ''' modified, with one argument of the lowercased table name, a space and CI. Table
        ''' "Progetto" with CI "P12" gives "progetto P12". Its result tells the caller whether a
        ''' message is waiting to be displayed.
        ''' </summary>
        Protected Overridable Function proERRUnsaved() As Boolean
            If Me.isModi Then
                Return BaseApp.Current.EventMan.Generate(200, New String() {String.Concat(Me.DataMemberTable.ToLower, " ", Me.CI)})
            Else
                Return False
            End If
        End Function
        ''' <summary>
        ''' An empty message means validation passed and nothing is generated, so proLoopValidation
        ''' then lets the save continue.
        ''' </summary>
        Protected Overridable Function proERRValidation(ByVal sErrorMessage As String) As Boolean
            If Not String.IsNullOrEmpty(sErrorMessage) Then
                Return BaseApp.Current.EventMan.Generate(201, New String() {String.Concat(Me.DataMemberTable.ToLower, " ", Me.CI), sErrorMessage})
            Else
                Return False
            End If
        End Function
        ''' <summary>
        ''' Convenience overload; with no exception nothing is generated and False is returned.
        ''' </summary>
        Protected Overridable Function proErrSync() As Boolean
            Return Me.proErrSync(Nothing)
        End Function
        ''' <summary>
        ''' Only a real exception produces message 211; Sync's Finally relies on the Nothing case
        ''' returning False.
        ''' </summary>
        Protected Overridable Function proErrSync(ByVal ex As Exception) As Boolean
            If ex Is Nothing Then
                Return False
            Else
                Return BaseApp.Current.EventMan.Generate(211, ex)
            End If
        End Function
        ''' <summary>
        ''' Generates the plain save-failure message with no exception attached.
        ''' </summary>
        Protected Overridable Function proErrUpdateItem() As Boolean
            Return Me.proErrUpdateItem(Nothing)
        End Function
        ''' <summary>
        ''' Chooses the message by exception type. Nothing gives message 202 with the record
        ''' description. A DBConcurrencyException, raised when the row changed underneath, gives
        ''' 210. Any other exception gives 209. UpdateItem treats a True result as a reported
        ''' failure.
        ''' </summary>
        Protected Overridable Function proErrUpdateItem(ByVal ex As Exception) As Boolean
            If ex Is Nothing Then
                Return BaseApp.Current.EventMan.Generate(202, New String() {String.Concat(Me.DataMemberTable.ToLower, " ", Me.CI)})
            Else
                If TypeOf (ex) Is DBConcurrencyException Then
                    Return BaseApp.Current.EventMan.Generate(210, ex, New String() {String.Concat(Me.DataMemberTable.ToLower, " ", Me.CI)})
                Else
                    Return BaseApp.Current.EventMan.Generate(209, ex, New String() {String.Concat(Me.DataMemberTable.ToLower, " ", Me.CI)})
                End If
            End If
        End Function

        ''' <summary>
        ''' Resets the four state flags. The constructor calls it before InitializeComponent, so
        ''' nothing created by the designer can observe stale values.
        ''' </summary>
        Protected Overridable Sub InitializeCRUDOperations()
            boIsInit = False
            boIsSync = False
            boIsModi = False
            boIsDel = False
        End Sub

#End Region

#Region "Variabili Privatate"
        ''' <summary>
        ''' Backing field for ConsumerDataSource; Init creates a DataSet here when a subclass has
        ''' not assigned one.
        ''' </summary>
        Private dsConsumerDataSource As DataSet = Nothing
        ''' <summary>
        ''' State flags behind isInit, isSync and the manual parts of isModi and IsDel.
        ''' </summary>
        Private boIsInit, boIsSync, boIsModi, boIsDel As Boolean
#End Region

#Region "Properties"

        ''' <summary>
        ''' Name of the table this form edits, empty by default. It forms the Sync and Update
        ''' command names, the BindingSource DataMember, the column check in proLoopBind, CI lookup
        ''' and authorization. Derived forms must override it; with it empty the legacy load path
        ''' skips loading altogether.
        ''' </summary>
        Public Overridable ReadOnly Property DataMemberTable() As String Implements IFactoryConsumer.DataMemberTable
            Get
                Return String.Empty
            End Get
        End Property

        ''' <summary>
        ''' The DataSet filled by Sync and written by UpdateItem, also used as the default data
        ''' source for reports. Only the form and subclasses may replace it.
        ''' </summary>
        Public Property ConsumerDataSource() As System.Data.DataSet Implements IFactoryConsumer.ConsumerDataSource
            Get
                Return Me.dsConsumerDataSource
            End Get
            Protected Set(ByVal value As System.Data.DataSet)
                Me.dsConsumerDataSource = value
            End Set
        End Property

#End Region

#Region "Variabili Protected"

#End Region

#Region "Overridables"
        ''' <summary>
        ''' Configuration name passed to the DataObjectFactory in Init; empty unless overridden.
        ''' </summary>
        Protected Overridable ReadOnly Property FactoryConfiguration() As String Implements IFactoryConsumer.FactoryConfiguration
            Get
                Return String.Empty
            End Get
        End Property
        ''' <summary>
        ''' Data path passed to the DataObjectFactory in Init; empty unless overridden.
        ''' </summary>
        Protected Overridable ReadOnly Property FactoryDataPath() As String Implements IFactoryConsumer.FactoryDataPath
            Get
                Return String.Empty
            End Get
        End Property
#End Region

#Region "Events"

        ''' <summary>
        ''' Raised by Init before the BindingSource is created. A subscriber setting Cancel stops
        ''' initialisation, and Init then returns False. Stored in the Events list like the command
        ''' events.
        ''' </summary>
        Public Custom Event eInitExternal As EventHandler(Of System.ComponentModel.CancelEventArgs) Implements IFactoryConsumerState.eInitExternal
            AddHandler(value As EventHandler(Of System.ComponentModel.CancelEventArgs))
                Dim d As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eInitExternal"), EventHandler(Of System.ComponentModel.CancelEventArgs))
                If d Is Nothing Then
                    Me.Events.AddHandler("eInitExternal", value)
                Else
                    Me.Events("eInitExternal") = CType([Delegate].Combine(d, value), EventHandler(Of System.ComponentModel.CancelEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of System.ComponentModel.CancelEventArgs))
                Dim d As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eInitExternal"), EventHandler(Of System.ComponentModel.CancelEventArgs))
                If d Is Nothing Then
                    Me.Events.RemoveHandler("eInitExternal", value)
                Else
                    Me.Events("eInitExternal") = CType([Delegate].Remove(d, value), EventHandler(Of System.ComponentModel.CancelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As System.ComponentModel.CancelEventArgs)
                Dim d As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eInitExternal"), EventHandler(Of System.ComponentModel.CancelEventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Cancellable event raised by OnBeforeNewItem. Subclasses that implement NewItem use it to
        ''' let subscribers refuse a new record.
        ''' </summary>
        Public Custom Event eBeforeNewItem As EventHandler(Of System.ComponentModel.CancelEventArgs) Implements IFactoryConsumerState.eBeforeNewItem
            AddHandler(value As EventHandler(Of System.ComponentModel.CancelEventArgs))
                Dim d As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eBeforeNewItem"), EventHandler(Of System.ComponentModel.CancelEventArgs))
                If d Is Nothing Then
                    Me.Events.AddHandler("eBeforeNewItem", value)
                Else
                    Me.Events("eBeforeNewItem") = CType([Delegate].Combine(d, value), EventHandler(Of System.ComponentModel.CancelEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of System.ComponentModel.CancelEventArgs))
                Dim d As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eBeforeNewItem"), EventHandler(Of System.ComponentModel.CancelEventArgs))
                If d Is Nothing Then
                    Me.Events.RemoveHandler("eBeforeNewItem", value)
                Else
                    Me.Events("eBeforeNewItem") = CType([Delegate].Remove(d, value), EventHandler(Of System.ComponentModel.CancelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As System.ComponentModel.CancelEventArgs)
                Dim d As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eBeforeNewItem"), EventHandler(Of System.ComponentModel.CancelEventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Raised by Sync before any data is read. Cancelling it leaves the DataSet untouched, and
        ''' isSync does not change.
        ''' </summary>
        Public Custom Event eBeforeSync As EventHandler(Of System.ComponentModel.CancelEventArgs) Implements IFactoryConsumerState.eBeforeSync
            AddHandler(value As EventHandler(Of System.ComponentModel.CancelEventArgs))
                Dim d As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eBeforeSync"), EventHandler(Of System.ComponentModel.CancelEventArgs))
                If d Is Nothing Then
                    Me.Events.AddHandler("eBeforeSync", value)
                Else
                    Me.Events("eBeforeSync") = CType([Delegate].Combine(d, value), EventHandler(Of System.ComponentModel.CancelEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of System.ComponentModel.CancelEventArgs))
                Dim d As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eBeforeSync"), EventHandler(Of System.ComponentModel.CancelEventArgs))
                If d Is Nothing Then
                    Me.Events.RemoveHandler("eBeforeSync", value)
                Else
                    Me.Events("eBeforeSync") = CType([Delegate].Remove(d, value), EventHandler(Of System.ComponentModel.CancelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As System.ComponentModel.CancelEventArgs)
                Dim d As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eBeforeSync"), EventHandler(Of System.ComponentModel.CancelEventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Raised by UpdateItem after validation and EndEdit but before the database update.
        ''' Cancelling it skips the save and leaves the changes pending.
        ''' </summary>
        Public Custom Event eBeforeUpdate As EventHandler(Of System.ComponentModel.CancelEventArgs) Implements IFactoryConsumerState.eBeforeUpdate
            AddHandler(value As EventHandler(Of System.ComponentModel.CancelEventArgs))
                Dim d As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eBeforeUpdate"), EventHandler(Of System.ComponentModel.CancelEventArgs))
                If d Is Nothing Then
                    Me.Events.AddHandler("eBeforeUpdate", value)
                Else
                    Me.Events("eBeforeUpdate") = CType([Delegate].Combine(d, value), EventHandler(Of System.ComponentModel.CancelEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of System.ComponentModel.CancelEventArgs))
                Dim d As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eBeforeUpdate"), EventHandler(Of System.ComponentModel.CancelEventArgs))
                If d Is Nothing Then
                    Me.Events.RemoveHandler("eBeforeUpdate", value)
                Else
                    Me.Events("eBeforeUpdate") = CType([Delegate].Remove(d, value), EventHandler(Of System.ComponentModel.CancelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As System.ComponentModel.CancelEventArgs)
                Dim d As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eBeforeUpdate"), EventHandler(Of System.ComponentModel.CancelEventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Raised after a new item is created. Its arguments may carry the new row, and Cancel
        ''' turns the caller's result into False.
        ''' </summary>
        Public Custom Event eAfterNewItem As EventHandler(Of FactoryConsumerCancelEventArgs) Implements IFactoryConsumerState.eAfterNewItem
            AddHandler(value As EventHandler(Of FactoryConsumerCancelEventArgs))
                Dim d As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Me.Events("eAfterNewItem"), EventHandler(Of FactoryConsumerCancelEventArgs))
                If d Is Nothing Then
                    Me.Events.AddHandler("eAfterNewItem", value)
                Else
                    Me.Events("eAfterNewItem") = CType([Delegate].Combine(d, value), EventHandler(Of FactoryConsumerCancelEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of FactoryConsumerCancelEventArgs))
                Dim d As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Me.Events("eAfterNewItem"), EventHandler(Of FactoryConsumerCancelEventArgs))
                If d Is Nothing Then
                    Me.Events.RemoveHandler("eAfterNewItem", value)
                Else
                    Me.Events("eAfterNewItem") = CType([Delegate].Remove(d, value), EventHandler(Of FactoryConsumerCancelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As FactoryConsumerCancelEventArgs)
                Dim d As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Me.Events("eAfterNewItem"), EventHandler(Of FactoryConsumerCancelEventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Raised at the end of a successful Sync. The negation of its Cancel flag becomes Sync's
        ''' return value.
        ''' </summary>
        Public Custom Event eAfterSync As EventHandler(Of FactoryConsumerCancelEventArgs) Implements IFactoryConsumerState.eAfterSync
            AddHandler(value As EventHandler(Of FactoryConsumerCancelEventArgs))
                Dim d As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Me.Events("eAfterSync"), EventHandler(Of FactoryConsumerCancelEventArgs))
                If d Is Nothing Then
                    Me.Events.AddHandler("eAfterSync", value)
                Else
                    Me.Events("eAfterSync") = CType([Delegate].Combine(d, value), EventHandler(Of FactoryConsumerCancelEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of FactoryConsumerCancelEventArgs))
                Dim d As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Me.Events("eAfterSync"), EventHandler(Of FactoryConsumerCancelEventArgs))
                If d Is Nothing Then
                    Me.Events.RemoveHandler("eAfterSync", value)
                Else
                    Me.Events("eAfterSync") = CType([Delegate].Remove(d, value), EventHandler(Of FactoryConsumerCancelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As FactoryConsumerCancelEventArgs)
                Dim d As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Me.Events("eAfterSync"), EventHandler(Of FactoryConsumerCancelEventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Raised after an update that reported no error. The negation of its Cancel flag becomes
        ''' UpdateItem's return value.
        ''' </summary>
        Public Custom Event eAfterUpdate As EventHandler(Of FactoryConsumerCancelEventArgs) Implements IFactoryConsumerState.eAfterUpdate
            AddHandler(value As EventHandler(Of FactoryConsumerCancelEventArgs))
                Dim d As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Me.Events("eAfterUpdate"), EventHandler(Of FactoryConsumerCancelEventArgs))
                If d Is Nothing Then
                    Me.Events.AddHandler("eAfterUpdate", value)
                Else
                    Me.Events("eAfterUpdate") = CType([Delegate].Combine(d, value), EventHandler(Of FactoryConsumerCancelEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of FactoryConsumerCancelEventArgs))
                Dim d As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Me.Events("eAfterUpdate"), EventHandler(Of FactoryConsumerCancelEventArgs))
                If d Is Nothing Then
                    Me.Events.RemoveHandler("eAfterUpdate", value)
                Else
                    Me.Events("eAfterUpdate") = CType([Delegate].Remove(d, value), EventHandler(Of FactoryConsumerCancelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As FactoryConsumerCancelEventArgs)
                Dim d As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Me.Events("eAfterUpdate"), EventHandler(Of FactoryConsumerCancelEventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Lets subscribers see and change the Sync command and data object just before Fill. It
        ''' has no cancel flag.
        ''' </summary>
        Public Custom Event eSync As EventHandler(Of FactoryConsumerOperationEventArgs) Implements IFactoryConsumerState.eSync
            AddHandler(value As EventHandler(Of FactoryConsumerOperationEventArgs))
                Dim d As EventHandler(Of FactoryConsumerOperationEventArgs) = CType(Me.Events("eSync"), EventHandler(Of FactoryConsumerOperationEventArgs))
                If d Is Nothing Then
                    Me.Events.AddHandler("eSync", value)
                Else
                    Me.Events("eSync") = CType([Delegate].Combine(d, value), EventHandler(Of FactoryConsumerOperationEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of FactoryConsumerOperationEventArgs))
                Dim d As EventHandler(Of FactoryConsumerOperationEventArgs) = CType(Me.Events("eSync"), EventHandler(Of FactoryConsumerOperationEventArgs))
                If d Is Nothing Then
                    Me.Events.RemoveHandler("eSync", value)
                Else
                    Me.Events("eSync") = CType([Delegate].Remove(d, value), EventHandler(Of FactoryConsumerOperationEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As FactoryConsumerOperationEventArgs)
                Dim d As EventHandler(Of FactoryConsumerOperationEventArgs) = CType(Me.Events("eSync"), EventHandler(Of FactoryConsumerOperationEventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Lets subscribers see and change the Update command and data object just before the
        ''' update. It has no cancel flag.
        ''' </summary>
        Public Custom Event eUpdate As EventHandler(Of FactoryConsumerOperationEventArgs) Implements IFactoryConsumerState.eUpdate
            AddHandler(value As EventHandler(Of FactoryConsumerOperationEventArgs))
                Dim d As EventHandler(Of FactoryConsumerOperationEventArgs) = CType(Me.Events("eUpdate"), EventHandler(Of FactoryConsumerOperationEventArgs))
                If d Is Nothing Then
                    Me.Events.AddHandler("eUpdate", value)
                Else
                    Me.Events("eUpdate") = CType([Delegate].Combine(d, value), EventHandler(Of FactoryConsumerOperationEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of FactoryConsumerOperationEventArgs))
                Dim d As EventHandler(Of FactoryConsumerOperationEventArgs) = CType(Me.Events("eUpdate"), EventHandler(Of FactoryConsumerOperationEventArgs))
                If d Is Nothing Then
                    Me.Events.RemoveHandler("eUpdate", value)
                Else
                    Me.Events("eUpdate") = CType([Delegate].Remove(d, value), EventHandler(Of FactoryConsumerOperationEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As FactoryConsumerOperationEventArgs)
                Dim d As EventHandler(Of FactoryConsumerOperationEventArgs) = CType(Me.Events("eUpdate"), EventHandler(Of FactoryConsumerOperationEventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' True when nobody subscribes, so Init proceeds by default. Otherwise it is the negation
        ''' of the Cancel flag left by the handlers.
        ''' </summary>
        Friend Function OnInitExternal() As Boolean
            If Not Me.Events("eInitExternal") Is Nothing Then
                Dim e As New System.ComponentModel.CancelEventArgs
                RaiseEvent eInitExternal(Me, e)
                Return Not e.Cancel
            Else
                Return True
            End If
        End Function

        ''' <summary>
        ''' Same default-allow pattern: no subscribers means True, otherwise True only if no handler
        ''' cancelled.
        ''' </summary>
        Protected Overridable Function OnBeforeNewItem() As Boolean
            If Not Me.Events("eBeforeNewItem") Is Nothing Then
                Dim e As New System.ComponentModel.CancelEventArgs
                RaiseEvent eBeforeNewItem(Me, e)
                Return Not e.Cancel
            Else
                Return True
            End If
        End Function

        ''' <summary>
        ''' Gate used by Sync; True with no subscribers.
        ''' </summary>
        Protected Overridable Function OnBeforeSync() As Boolean
            If Not Me.Events("eBeforeSync") Is Nothing Then
                Dim e As New System.ComponentModel.CancelEventArgs
                RaiseEvent eBeforeSync(Me, e)
                Return Not e.Cancel
            Else
                Return True
            End If
        End Function

        ''' <summary>
        ''' Gate used by UpdateItem after validation; True with no subscribers.
        ''' </summary>
        Protected Overridable Function OnBeforeUpdate() As Boolean
            If Not Me.Events("eBeforeUpdate") Is Nothing Then
                Dim e As New System.ComponentModel.CancelEventArgs
                RaiseEvent eBeforeUpdate(Me, e)
                Return Not e.Cancel
            Else
                Return True
            End If
        End Function

        ''' <summary>
        ''' Variant that hands the affected row to subscribers through
        ''' FactoryConsumerCancelEventArgs.
        ''' </summary>
        Friend Function OnAfterNewItem(ByVal row As DataRow) As Boolean
            If Not Me.Events("eAfterNewItem") Is Nothing Then
                Dim e As New FactoryConsumerCancelEventArgs(row)
                RaiseEvent eAfterNewItem(Me, e)
                Return Not e.Cancel
            Else
                Return True
            End If
        End Function

        ''' <summary>
        ''' Variant with no row; True when nothing subscribes or nothing cancels.
        ''' </summary>
        Friend Function OnAfterNewItem() As Boolean
            If Not Me.Events("eAfterNewItem") Is Nothing Then
                Dim e As New FactoryConsumerCancelEventArgs
                RaiseEvent eAfterNewItem(Me, e)
                Return Not e.Cancel
            Else
                Return True
            End If
        End Function

        ''' <summary>
        ''' Row-carrying variant of the after-sync notification; Sync itself uses the parameterless
        ''' one.
        ''' </summary>
        Friend Function OnAfterSync(ByVal row As DataRow) As Boolean
            If Not Me.Events("eAfterSync") Is Nothing Then
                Dim e As New FactoryConsumerCancelEventArgs(row)
                RaiseEvent eAfterSync(Me, e)
                Return Not e.Cancel
            Else
                Return True
            End If
        End Function

        ''' <summary>
        ''' Called by Sync once data is loaded and bound; its result is what Sync returns.
        ''' </summary>
        Friend Function OnAfterSync() As Boolean
            If Not Me.Events("eAfterSync") Is Nothing Then
                Dim e As New FactoryConsumerCancelEventArgs
                RaiseEvent eAfterSync(Me, e)
                Return Not e.Cancel
            Else
                Return True
            End If
        End Function

        ''' <summary>
        ''' Row-carrying variant of the after-update notification.
        ''' </summary>
        Friend Function OnAfterUpdate(ByVal row As DataRow) As Boolean
            If Not Me.Events("eAfterUpdate") Is Nothing Then
                Dim e As New FactoryConsumerCancelEventArgs(row)
                RaiseEvent eAfterUpdate(Me, e)
                Return Not e.Cancel
            Else
                Return True
            End If
        End Function

        ''' <summary>
        ''' Called by UpdateItem only when the update was neither cancelled nor reported as failed;
        ''' its result is UpdateItem's return value.
        ''' </summary>
        Friend Function OnAfterUpdate() As Boolean
            If Not Me.Events("eAfterUpdate") Is Nothing Then
                Dim e As New FactoryConsumerCancelEventArgs
                RaiseEvent eAfterUpdate(Me, e)
                Return Not e.Cancel
            Else
                Return True
            End If
        End Function

        ''' <summary>
        ''' Wraps the command and data object in event arguments. Handlers change those objects in
        ''' place, and Sync then passes the same instances to Fill.
        ''' </summary>
        Friend Sub OnSync(ByRef command As DataObjectCommand, ByRef oggetto As IDataObject(Of DataSet))
            If Not Me.Events("eSync") Is Nothing Then
                Dim e As New FactoryConsumerOperationEventArgs(command, oggetto)
                RaiseEvent eSync(Me, e)
            End If
        End Sub

        ''' <summary>
        ''' Same as OnSync for the update command; nothing is raised without subscribers.
        ''' </summary>
        Friend Sub OnUpdate(ByRef command As DataObjectCommand, ByRef oggetto As IDataObject(Of DataSet))
            If Not Me.Events("eUpdate") Is Nothing Then
                Dim e As New FactoryConsumerOperationEventArgs(command, oggetto)
                RaiseEvent eUpdate(Me, e)
            End If
        End Sub


#End Region

#End Region

#Region "Form Binding"

#Region "Eventi"

#Region "Eventi-Controls"


#End Region

#End Region

#Region "Properties"

        ''' <summary>
        ''' Set once by proBindControls; after that, repeated syncs do not bind the controls again.
        ''' </summary>
        Public Property IsBound As Boolean Implements IFactoryConsumerState.IsBound
            Get
                Return Me.boBound
            End Get
            Protected Set(value As Boolean)
                Me.boBound = value
            End Set
        End Property

        ''' <summary>
        ''' Chained notification for modification changes. Assigning a handler adds it to those
        ''' already stored, and assigning Nothing drops them all. For example, Init stores
        ''' frmDoc_isModiChanged, and a later assignment of another handler makes both run on each
        ''' change. Reading it is limited to the form and subclasses.
        ''' </summary>
        Public Property IsModiChangedDelegate As EventHandler(Of EventArgs) Implements IFactoryConsumerState.IsModiChangedDelegate
            Protected Get
                Return Me.deleisModi
            End Get
            Set(value As EventHandler(Of EventArgs))
                If value Is Nothing Then
                    Me.deleisModi = Nothing
                ElseIf Me.deleisModi Is Nothing Then
                    Me.deleisModi = value
                Else
                    Me.deleisModi = CType([Delegate].Combine(Me.deleisModi, value), EventHandler(Of EventArgs))
                End If
            End Set
        End Property

#End Region

#Region "Variabili Privatate"

        ''' <summary>
        ''' Backing flag for IsBound.
        ''' </summary>
        Private boBound As Boolean = False
        ''' <summary>
        ''' Backing delegate for IsModiChangedDelegate, invoked by row handlers, UpdateItem and
        ''' OnChangedFieldValue.
        ''' </summary>
        Private deleisModi As EventHandler(Of EventArgs) = Nothing

#End Region

#Region "Variabili Protetette"

#End Region

#Region "Delegate"

#End Region

#Region "Binding"

        ''' <summary>
        ''' Binds the data controls on the first call only. It walks the form's top-level controls
        ''' through proLoopBind, which recurses into containers. Later calls return True at once, so
        ''' controls added after the first sync are not bound automatically.
        ''' </summary>
        Protected Overridable Function proBindControls() As Boolean Implements IFactoryConsumerState.proBindControls
            If Not Me.IsBound Then
                'Binding Data Manual Controls
                Dim ctrl As System.Windows.Forms.Control
                For Each ctrl In Me.Controls
                    Me.proLoopBind(ctrl)
                Next
            Else
                Return Me.IsBound
            End If
            Me.IsBound = True
            Return Me.IsBound
        End Function
#End Region

#End Region

#Region "IFormParameters"

#Region "Properties"

        ''' <summary>
        ''' Opening parameters supplied when the form manager opens the document, holding ObjectGUID
        ''' and the extra parameter dictionary. Sync, UpdateItem, proUpdateTitle, GetPersistString
        ''' and AutorizzazioneMinimaRichiesta read it without a null check, so it must be set before
        ''' any of them run.
        ''' </summary>
        Public Overridable Property Parameters As OpenDocFormEventArgs Implements IFormManagerSupport(Of OpenDocFormEventArgs).Parameters
            Get
                Return Me.cParameters
            End Get
            Protected Friend Set(value As OpenDocFormEventArgs)
                Me.cParameters = value
            End Set
        End Property
#End Region

#Region "Variabili"

#End Region

#Region "Overridables"

        ''' <summary>
        ''' Default returns False; derived forms override it to react to being re-activated with new
        ''' parameters.
        ''' </summary>
        Public Overridable Function ActivateWithParameters(ByVal args As OpenDocFormEventArgs) As Boolean Implements IFormManagerSupport(Of OpenDocFormEventArgs).ActivateWithParameters
            Return False
        End Function
#End Region

#End Region

#Region "MultiUser"

#Region "Properties"
        ''' <summary>
        ''' Returns ObjectGUID, or Guid.Empty when no parameters have been set yet.
        ''' </summary>
        <Obsolete("Obsolete: use Parameters.ObjectGUID")>
        Public ReadOnly Property GUID As Guid
            Get
                If Not Me.Parameters Is Nothing Then
                    Return Me.Parameters.ObjectGUID
                Else
                    Return Guid.Empty
                End If
            End Get
        End Property

        ''' <summary>
        ''' Default indexer over the parameter dictionary, so Me("KEY") reads or writes
        ''' Parameters.Parameters. A missing key, absent parameters or an empty dictionary all read
        ''' as Nothing. Writing Nothing under an empty key clears the whole dictionary. Any other
        ''' write adds the key or replaces its value, and a write while Parameters is Nothing is
        ''' ignored.
        ''' </summary>
        <Obsolete("Obsolete: use Parameters.Parameters")>
        Default Public Overridable Property ExtraParameters(ByVal sKey As String) As Object
            Get
                Dim obj As Object = Nothing
                If Not Me.Parameters Is Nothing Then
                    If Me.Parameters.HasParameters Then
                        If Not Me.Parameters.Parameters.TryGetValue(sKey, obj) Then
                            obj = Nothing
                        End If
                    End If
                End If
                Return obj
            End Get
            Set(value As Object)
                If Not Me.Parameters Is Nothing Then
                    ' Clearing requires all three conditions; for example, Me("") = Nothing
                    ' empties the dictionary, while Me("") = 5 stores 5 under the empty key.
                    If String.IsNullOrEmpty(sKey) AndAlso value Is Nothing AndAlso Me.Parameters.HasParameters Then
                        Me.Parameters.Parameters.Clear()
                    Else
                        If Not Me.Parameters.Parameters.ContainsKey(sKey) Then
                            Me.Parameters.Parameters.Add(sKey, value)
                        Else
                            Me.Parameters.Parameters.Item(sKey) = value
                        End If
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Minimum authorization the user must hold, built on first read and then cached. A new
        ''' record (empty ObjectGUID) requires write access. An existing record requires read-only
        ''' access. Both use the table name, the guest role and Valore set to Tutto. Because of the
        ''' cache, a later change of ObjectGUID does not change the requirement.
        ''' </summary>
        Public Overridable ReadOnly Property AutorizzazioneMinimaRichiesta As clAutorizzazioneUtente Implements IUserSupportInterface.AutorizzazioneMinimaRichiesta
            Get
                If Parameters.ObjectGUID = Guid.Empty Then
                    If Me.cAutorizzazioneMinimaRichiesta Is Nothing Then
                        Me.cAutorizzazioneMinimaRichiesta = New clAutorizzazioneUtente(Me.DataMemberTable, enTipoAccesso.WriteOnlyAccess, enRuoliUtente.Ospite)
                        Me.cAutorizzazioneMinimaRichiesta.Valore = enValoreAutorizzazione.Tutto
                    End If
                Else
                    'vista
                    If Me.cAutorizzazioneMinimaRichiesta Is Nothing Then
                        Me.cAutorizzazioneMinimaRichiesta = New clAutorizzazioneUtente(Me.DataMemberTable, enTipoAccesso.ReadOnlyAccess, enRuoliUtente.Ospite)
                        Me.cAutorizzazioneMinimaRichiesta.Valore = enValoreAutorizzazione.Tutto
                    End If
                End If
                Return Me.cAutorizzazioneMinimaRichiesta
            End Get
        End Property

        ''' <summary>
        ''' Authorization granted to the current user, assigned from outside. AbilitaControlli
        ''' derives EnableControls from it.
        ''' </summary>
        Public Overridable Property AutorizzazioneUtente As clAutorizzazioneUtente Implements IUserSupportInterface.AutorizzazioneUtente
            Get
                Return Me.cAutorizzazioneUtente
            End Get
            Set(ByVal value As clAutorizzazioneUtente)
                Me.cAutorizzazioneUtente = value
            End Set
        End Property

#End Region

#Region "Variabili"

        ''' <summary>
        ''' Cache for AutorizzazioneMinimaRichiesta, cleared by InitializeMultiUser.
        ''' </summary>
        Private cAutorizzazioneMinimaRichiesta As clAutorizzazioneUtente
        Private cAutorizzazioneUtente As clAutorizzazioneUtente

#End Region

#Region "Overridables"
        ''' <summary>
        ''' Generates message 206 with the required authorization and the current user's name,
        ''' displays it when it was generated, and always answers Nega so access is refused.
        ''' </summary>
        Public Overridable Function GeneraMostraErrore() As enAutorizzazioneElevata Implements IUserSupportInterface.GeneraMostraErrore
            If BaseApp.Current.EventMan.Generate(206, Me.AutorizzazioneMinimaRichiesta, New String() {clUtente.CurrentUser.ToString}) Then
                BaseApp.Current.EventMan.Display()
            End If
            Return enAutorizzazioneElevata.Nega
        End Function
        ''' <summary>
        ''' Controls stay editable only when an authorization is present, is not read-only and has
        ''' Valore Tutto. Any other case, including no authorization, disables them. Assigning
        ''' EnableControls walks all tagged controls.
        ''' </summary>
        Public Overridable Sub AbilitaControlli() Implements IUserSupportInterface.AbilitaControlli
            Dim boEnable As Boolean = False
            If Not Me.AutorizzazioneUtente Is Nothing Then
                boEnable = Me.AutorizzazioneUtente.TipoAccesso <> enTipoAccesso.ReadOnlyAccess And Me.AutorizzazioneUtente.Valore = enValoreAutorizzazione.Tutto
            End If
            Me.EnableControls = boEnable
        End Sub
        ''' <summary>
        ''' Default has no extra conditions; derived forms override it to add checks.
        ''' </summary>
        Public Overridable Function ControllaCondizioni() As Boolean Implements IUserSupportInterface.ControllaCondizioni
            Return True
        End Function
        ''' <summary>
        ''' Clears the authorization caches and the relations flag; the constructor calls it outside
        ''' design mode.
        ''' </summary>
        Protected Overridable Sub InitializeMultiUser()
            cAutorizzazioneMinimaRichiesta = Nothing
            cAutorizzazioneUtente = Nothing
            boLoadRelazioni = False
        End Sub
#End Region

#End Region

#Region "Relazioni"

#Region "Variabili Privatate"

        ''' <summary>
        ''' Set once relations have been read, so proLoadRelazioni queries the database only once
        ''' per form.
        ''' </summary>
        Private boLoadRelazioni As Boolean
#End Region

#Region "Overridables"

        ''' <summary>
        ''' Reads related project, company and parent identifiers and stores them as extra
        ''' parameters through the default indexer. Each lookup takes the first returned row. If the
        ''' query returns nothing, indexing throws, the error is logged and the flag stays False, so
        ''' the next call tries again. Other exceptions are logged the same way.
        ''' </summary>
        Protected Overridable Sub proLoadRelazioni()
            Try
                If Not boLoadRelazioni Then
                    Dim rowCorrente As cemfuDataSet.FTRelazioniViewRow = Nothing
                    Using ta As New cemfuDataSetTableAdapters.FTRelazioniViewTableAdapter
                        ' The table name is compared in lower case, so "FascicoloTecnico" and
                        ' "fascicolotecnico" take the same branch.
                        Select Case Me.DataMemberTable.ToLower
                            Case "fascicolotecnico"
                                ' With an empty ObjectGUID this branch stores nothing, yet the
                                ' flag is still set below, so the lookup is not repeated.
                                If Me.Parameters.ObjectGUID <> Guid.Empty Then
                                    rowCorrente = ta.GetDataByMacchinaGUID(Me.Parameters.ObjectGUID)(0)
                                    If Not rowCorrente.IsGUIDProgettoNull Then
                                        ' For this table the parent stored as GUIDP is the
                                        ' project; in the other branch GUIDP is the machine and
                                        ' the project goes to GUIDP_PROGETTO.
                                        Me("GUIDP") = rowCorrente.GUIDProgetto
                                    End If
                                    Me("PROGETTO") = rowCorrente.CI
                                    Me("AZIENDA") = rowCorrente.RagioneSociale
                                    Me("GUIDP_AZIENDA") = rowCorrente.GUIDAzienda
                                End If
                            Case Else
                                ' Other tables look up by document GUID with no empty-GUID check,
                                ' so a new record usually finds no row and ends in the logged
                                ' exception.
                                rowCorrente = ta.GetDataByDocGUID(Me.Parameters.ObjectGUID)(0)
                                If Not rowCorrente.IsGUIDMacchinaNull Then
                                    Me("GUIDP") = rowCorrente.GUIDMacchina
                                End If
                                Me("PROGETTO") = rowCorrente.CI
                                Me("AZIENDA") = rowCorrente.RagioneSociale
                                If Not rowCorrente.IsGUIDProgettoNull Then
                                    Me("GUIDP_PROGETTO") = rowCorrente.GUIDProgetto
                                End If
                                Me("GUIDP_AZIENDA") = rowCorrente.GUIDAzienda
                        End Select
                    End Using
                    Me.boLoadRelazioni = True
                End If
            Catch ex As Exception
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
        End Sub
#End Region

#End Region

#Region "Report"

        ''' <summary>
        ''' Report manager behind printing, preview, export and share. While it is Nothing,
        ''' proDisableButtons turns the report items off and every report method returns False.
        ''' </summary>
        Private rptReportManager As absReportMan = Nothing

        ''' <summary>
        ''' Only the form and subclasses can set it, usually when the form is prepared.
        ''' </summary>
        Public Property ReportManager As absReportMan Implements IReportSystemSupportBase.ReportManager
            Get
                Return Me.rptReportManager
            End Get
            Protected Set(value As absReportMan)
                Me.rptReportManager = value
            End Set
        End Property

#Region "Language report variables"
        Protected Const LANG_FORMULA As String = "LocalReportFormula"
#End Region

        ''' <summary>
        ''' Prints after the user picks a report through ChooseReportExtended. It returns False when
        ''' there is no manager, printing is not allowed, or no report row comes back. These
        ''' arguments do not include the form, unlike the preview and export variants.
        ''' </summary>
        Public Function PrintMe() As Boolean Implements IReportSystemSupportBase.PrintMe
            Dim boRet As Boolean = False
            If Me.ReportManager IsNot Nothing AndAlso Me.ReportManager.CanPrint Then
                Dim rowReportTarget As DataRow = Me.ReportManager.ChooseReportExtended(Me)
                If rowReportTarget IsNot Nothing Then
                    Dim cArgs As New ReportManagerParametersCancelEventArgs(rowReportTarget, Me.ConsumerDataSource)
                    boRet = Me.proPrintMe(cArgs)
                End If
            End If
            Return boRet
        End Function

        ''' <summary>
        ''' Same flow as PrintMe but gated on CanPrintPreview and passing the form with the
        ''' arguments.
        ''' </summary>
        Public Function PrintPreview() As Boolean Implements IReportSystemSupportBase.PrintPreview
            Dim boRet As Boolean = False
            If Me.ReportManager IsNot Nothing AndAlso Me.ReportManager.CanPrintPreview Then
                Dim rowReportTarget As DataRow = Me.ReportManager.ChooseReportExtended(Me)
                If rowReportTarget IsNot Nothing Then
                    Dim cArgs As New ReportManagerParametersCancelEventArgs(rowReportTarget, Me.ConsumerDataSource, Me)
                    boRet = Me.proPrintPreview(cArgs)
                End If
            End If
            Return boRet
        End Function

        ''' <summary>
        ''' Export is gated on CanPrint, the same permission as printing, and passes the form with
        ''' the arguments.
        ''' </summary>
        Public Function ExportMe() As Boolean Implements IReportSystemSupportBase.ExportMe
            Dim boRet As Boolean = False
            If Me.ReportManager IsNot Nothing AndAlso Me.ReportManager.CanPrint Then
                Dim rowReportTarget As DataRow = Me.ReportManager.ChooseReportExtended(Me)
                If rowReportTarget IsNot Nothing Then
                    Dim cArgs As New ReportManagerParametersCancelEventArgs(rowReportTarget, Me.ConsumerDataSource, Me)
                    boRet = Me.proExportMe(cArgs)
                End If
            End If
            Return boRet
        End Function

        ''' <summary>
        ''' Shares a PDF of a chosen report. The modern share UI is used only when the OS is
        ''' supported, the helper initialises and the helper reports support. Otherwise it falls
        ''' back to the default mail client through MAPI. If no mail client is registered, message
        ''' 208 is generated and shown, and True is returned, so the calling command is treated as
        ''' handled rather than cancelled.
        ''' </summary>
        Public Function ShareMe() As Boolean Implements IReportSystemSupportBase.ShareMe, IReportSystemSupportExtended.ShareMe
            Dim boRet As Boolean = False
            'Verifico se utilizzare API Windows 8-10 (package)
            Dim dtmHelper As Win32.Classes.DataTransferManagerHelper = New Win32.Classes.DataTransferManagerHelper(Me)
            Dim boIsSupported As Boolean = dtmHelper.IsOperatingSystemSupported
            If boIsSupported Then
                ' Each check runs only if the previous one passed, so Init is not attempted on an
                ' unsupported OS.
                boIsSupported = dtmHelper.Init
                If boIsSupported Then
                    boIsSupported = dtmHelper.IsSupported
                End If
            End If
            If boIsSupported Then
                If Me.ReportManager IsNot Nothing AndAlso Me.ReportManager.CanPrint Then
                    Dim rowReportTarget As DataRow = Me.ReportManager.ChooseReportExtended(Me)
                    If rowReportTarget IsNot Nothing Then
                        boRet = Me.proShareMe(rowReportTarget, dtmHelper)
                    End If
                End If
            Else
                Dim cMapi As New Framework.Core.clMAPI
                If String.IsNullOrEmpty(cMapi.ClientName) Then
                    BaseApp.Current.EventMan.Generate(208)
                    BaseApp.Current.EventMan.Display()
                    boRet = True
                Else
                    If Me.ReportManager IsNot Nothing AndAlso Me.ReportManager.CanPrint Then
                        Dim rowReportTarget As DataRow = Me.ReportManager.ChooseReportExtended(Me)
                        If rowReportTarget IsNot Nothing Then
                            boRet = Me.proShareMe(rowReportTarget, cMapi)
                        End If
                    End If
                End If
            End If
            Return boRet
        End Function

        ''' <summary>
        ''' With Nothing it falls back to the interactive overload; otherwise the caller's arguments
        ''' go straight to proPrintMe and no report is chosen here.
        ''' </summary>
        Public Function PrintMe(args As ReportManagerParametersCancelEventArgs) As Boolean Implements IReportSystemSupportExtended.PrintMe
            Dim boRet As Boolean = False
            If args Is Nothing Then
                boRet = Me.PrintMe
            Else
                If Me.ReportManager IsNot Nothing AndAlso Me.ReportManager.CanPrint Then
                    boRet = Me.proPrintMe(args)
                End If
            End If
            Return boRet
        End Function
        ''' <summary>
        ''' Null arguments mean an interactive choice; given arguments skip the choice but still
        ''' require CanPrintPreview.
        ''' </summary>
        Public Function PrintPreview(args As ReportManagerParametersCancelEventArgs) As Boolean Implements IReportSystemSupportExtended.PrintPreview
            Dim boRet As Boolean = False
            If args Is Nothing Then
                boRet = Me.PrintPreview
            Else
                If Me.ReportManager IsNot Nothing AndAlso Me.ReportManager.CanPrintPreview Then
                    boRet = Me.proPrintPreview(args)
                End If
            End If
            Return boRet
        End Function
        ''' <summary>
        ''' Null arguments mean an interactive choice; given arguments still require CanPrint.
        ''' </summary>
        Public Function ExportMe(args As ReportManagerParametersCancelEventArgs) As Boolean Implements IReportSystemSupportExtended.ExportMe
            Dim boRet As Boolean = False
            If args Is Nothing Then
                boRet = Me.ExportMe
            Else
                If Me.ReportManager IsNot Nothing AndAlso Me.ReportManager.CanPrint Then
                    boRet = Me.proExportMe(args)
                End If
            End If
            Return boRet
        End Function

        ''' <summary>
        ''' Overload used by commands that carry a report class name. An empty name falls back to
        ''' the interactive choice. Otherwise the report is found with ChooseReportFromNomeClasse,
        ''' and an unknown name returns False.
        ''' </summary>
        Public Function PrintMe(sNomeClasse As String) As Boolean
            Dim boRet As Boolean = False
            If String.IsNullOrEmpty(sNomeClasse) Then
                boRet = Me.PrintMe
            Else
                If Me.ReportManager IsNot Nothing AndAlso Me.ReportManager.CanPrint Then
                    Dim rowReportTarget As DataRow = Me.ReportManager.ChooseReportFromNomeClasse(sNomeClasse)
                    If rowReportTarget IsNot Nothing Then
                        Dim cArgs As New ReportManagerParametersCancelEventArgs(rowReportTarget, Me.ConsumerDataSource)
                        boRet = Me.proPrintMe(cArgs)
                    End If
                End If
            End If
            Return boRet
        End Function
        ''' <summary>
        ''' Preview by report class name, with the same empty-name fallback and a CanPrintPreview
        ''' check.
        ''' </summary>
        Public Function PrintPreview(sNomeClasse As String) As Boolean
            Dim boRet As Boolean = False
            If String.IsNullOrEmpty(sNomeClasse) Then
                boRet = Me.PrintPreview
            Else
                If Me.ReportManager IsNot Nothing AndAlso Me.ReportManager.CanPrintPreview Then
                    Dim rowReportTarget As DataRow = Me.ReportManager.ChooseReportFromNomeClasse(sNomeClasse)
                    If rowReportTarget IsNot Nothing Then
                        Dim cArgs As New ReportManagerParametersCancelEventArgs(rowReportTarget, Me.ConsumerDataSource, Me)
                        boRet = Me.proPrintPreview(cArgs)
                    End If
                End If
            End If
            Return boRet
        End Function
        ''' <summary>
        ''' Export by report class name, with the same empty-name fallback and a CanPrint check.
        ''' </summary>
        Public Function ExportMe(sNomeClasse As String) As Boolean
            Dim boRet As Boolean = False
            If String.IsNullOrEmpty(sNomeClasse) Then
                boRet = Me.ExportMe
            Else
                If Me.ReportManager IsNot Nothing AndAlso Me.ReportManager.CanPrint Then
                    Dim rowReportTarget As DataRow = Me.ReportManager.ChooseReportFromNomeClasse(sNomeClasse)
                    If rowReportTarget IsNot Nothing Then
                        Dim cArgs As New ReportManagerParametersCancelEventArgs(rowReportTarget, Me.ConsumerDataSource, Me)
                        boRet = Me.proExportMe(cArgs)
                    End If
                End If
            End If
            Return boRet
        End Function

        ''' <summary>
        ''' Share by report class name. It makes the same share-UI versus mail-client choice as the
        ''' parameterless ShareMe, including returning True after showing message 208 when no mail
        ''' client exists.
        ''' </summary>
        Public Function ShareMe(sNomeClasse As String) As Boolean
            Dim boRet As Boolean = False
            If String.IsNullOrEmpty(sNomeClasse) Then
                boRet = Me.ShareMe
            Else
                'Verifico se utilizzare API Windows 8-10 (package)
                Dim dtmHelper As Win32.Classes.DataTransferManagerHelper = New Win32.Classes.DataTransferManagerHelper(Me)
                Dim boIsSupported As Boolean = dtmHelper.IsOperatingSystemSupported
                If boIsSupported Then
                    boIsSupported = dtmHelper.Init
                    If boIsSupported Then
                        boIsSupported = dtmHelper.IsSupported
                    End If
                End If
                If boIsSupported Then
                    If Me.ReportManager IsNot Nothing AndAlso Me.ReportManager.CanPrint Then
                        Dim rowReportTarget As DataRow = Me.ReportManager.ChooseReportFromNomeClasse(sNomeClasse)
                        If rowReportTarget IsNot Nothing Then
                            boRet = Me.proShareMe(rowReportTarget, dtmHelper)
                        End If
                    End If
                Else
                    Dim cMapi As New Framework.Core.clMAPI
                    If String.IsNullOrEmpty(cMapi.ClientName) Then
                        BaseApp.Current.EventMan.Generate(208)
                        BaseApp.Current.EventMan.Display()
                        boRet = True
                    Else
                        If Me.ReportManager IsNot Nothing AndAlso Me.ReportManager.CanPrint Then
                            Dim rowReportTarget As DataRow = Me.ReportManager.ChooseReportFromNomeClasse(sNomeClasse)
                            If rowReportTarget IsNot Nothing Then
                                boRet = Me.proShareMe(rowReportTarget, cMapi)
                            End If
                        End If
                    End If
                End If
            End If
            Return boRet
        End Function

        ''' <summary>
        ''' Assumes "EN" as the source locale.
        ''' </summary>
        Public Overridable Function TranslateMe(tableSource As DataTable, sLocaleOUT As String) As Boolean
            Return TranslateMe(tableSource, "EN", sLocaleOUT)
        End Function

        ''' <summary>
        ''' Adds translated rows to a Name, Value, Locale table. The source-locale rows are
        ''' selected. If the output locale already has as many rows, the table counts as translated
        ''' and True is returned with no dialog. Otherwise each non-empty Value goes to the
        ''' translator, the dialog is shown, and on OK one row per entry is added for the chosen
        ''' output locale. A cancelled dialog returns False, and any exception is logged and returns
        ''' False.
        ''' </summary>
        Public Overridable Function TranslateMe(tableSource As DataTable, sLocaleIN As String, sLocaleOUT As String) As Boolean
            Dim boRet As Boolean = False
            Try

                If tableSource Is Nothing Then
                    Throw New ArgumentNullException("tableSource")
                End If
                ' At least three columns and one row are required; the Locale, Name and Value
                ' columns are then addressed by name.
                If tableSource.Columns.Count < 3 OrElse tableSource.Rows.Count = 0 Then
                    Throw New ArgumentException("Wrong format for source table", "tableSource")
                End If
                If String.IsNullOrEmpty(sLocaleIN) Then
                    sLocaleIN = "EN"
                End If
                ' The locale is upper-cased and single quotes are doubled for the filter
                ' expression, so "en" becomes " Locale = 'EN' ".
                Dim rowsSelect As DataRow() = tableSource.Select(String.Format(" Locale = '{0}' ", sLocaleIN.ToUpperInvariant.Replace("'", "''")))
                If rowsSelect IsNot Nothing AndAlso rowsSelect.Count > 0 Then
                    'Verifico se già tradotto
                    Dim rowTrans As DataRow()
                    ' A null output locale becomes an empty string, so the check then looks for
                    ' rows whose Locale is ''.
                    rowTrans = tableSource.Select(String.Format(" Locale = '{0}' ", If(sLocaleOUT, String.Empty).ToUpperInvariant.Replace("'", "''")))
                    ' Only the counts are compared. For example, 4 EN rows and 4 DE rows skip
                    ' translation, while 4 EN and 2 DE rows open the dialog.
                    boRet = rowTrans IsNot Nothing AndAlso (rowTrans.Length = rowsSelect.Length)
                    If Not boRet Then
                        'Pronto a eseguire traduzione
                        Dim cTranslator As New Framework.Localisation.clTranslatorAzure
                        Dim frmTrans As Framework.UI.Localisation.frmTranslator
                        'Init Translator (collect string)
                        Dim rowToTranslate As DataRow
                        Dim sName, sValue As String
                        For Each rowToTranslate In rowsSelect
                            sName = If(rowToTranslate.IsNull("Name"), String.Empty, rowToTranslate.Item("Name").ToString.Trim)
                            sValue = If(rowToTranslate.IsNull("Value"), String.Empty, rowToTranslate.Item("Value").ToString.Trim)
                            ' Rows with an empty name or value are neither sent for translation
                            ' nor copied back, so the added row count can be lower than the
                            ' selected count.
                            If (Not String.IsNullOrEmpty(sValue) AndAlso Not String.IsNullOrEmpty(sName)) Then
                                'Aggiungo la stringa da tradurre
                                cTranslator.SetWord(sValue)
                            End If
                        Next
                        frmTrans = New Framework.UI.Localisation.frmTranslator(cTranslator)
                        'Show Dialog
                        frmTrans.LocaleIN = sLocaleIN
                        ' The source locale is fixed in the dialog, so the user can change only
                        ' the target.
                        frmTrans.LocaleINEnabled = False
                        ' The target list leaves out IT and the source locale, with quotes doubled
                        ' as in the row filter.
                        frmTrans.LocaleOUTFilter = String.Format(" CI <> 'IT' AND CI <> '{0}' ", sLocaleIN.Replace("'", "''"))
                        ' When the caller names a target locale, the dialog is locked to it;
                        ' otherwise the user picks one and LocaleOUT holds the choice.
                        If Not String.IsNullOrEmpty(sLocaleOUT) Then
                            frmTrans.LocaleOUT = sLocaleOUT
                            frmTrans.LocaleOUTEnabled = False
                        End If
                        If frmTrans.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                            'Reinserisce nel datatable le parole tradotte dal traduttore
                            For Each rowToTranslate In rowsSelect
                                sName = If(rowToTranslate.IsNull("Name"), String.Empty, rowToTranslate.Item("Name").ToString.Trim)
                                sValue = If(rowToTranslate.IsNull("Value"), String.Empty, rowToTranslate.Item("Value").ToString.Trim)
                                If (Not String.IsNullOrEmpty(sValue) AndAlso Not String.IsNullOrEmpty(sName)) Then
                                    ' The translation is looked up by the original trimmed text,
                                    ' so duplicate source values share one translation.
                                    Dim sValueTrans As String = cTranslator.GetWord(sValue)
                                    Dim nRow As DataRow = tableSource.NewRow
                                    nRow.Item("Name") = sName
                                    nRow.Item("Value") = sValueTrans
                                    ' One new row is added per translated entry, keeping the
                                    ' source Name and storing the output locale of the dialog.
                                    nRow.Item("Locale") = frmTrans.LocaleOUT
                                    tableSource.Rows.Add(nRow)
                                End If
                            Next
                            boRet = True
                        End If
                    End If
                End If
            Catch ex As Exception
                boRet = False
                BaseApp.Current.GlobalLogger.Append(ex)
            End Try
            Return boRet
        End Function

        ''' <summary>
        ''' Fills a missing DataSetSource with the form's DataSet. The arguments become the
        ''' manager's current Parameters, and the report is printed only if OnPreparingDataForReport
        ''' accepts them. Callers must have checked that ReportManager is not Nothing.
        ''' </summary>
        Protected Overridable Function proPrintMe(ByVal args As ReportManagerParametersCancelEventArgs) As Boolean
            Dim boRet As Boolean = False

            If args.DataSetSource Is Nothing Then
                args.DataSetSource = Me.ConsumerDataSource
            End If

            'Set
            Me.ReportManager.Parameters = args
            'Open
            If Me.ReportManager.OnPreparingDataForReport(Me.ReportManager.Parameters) Then
                boRet = Me.ReportManager.PrintReport(Me.ReportManager.Parameters)
            End If

            Return boRet
        End Function

        ''' <summary>
        ''' Same preparation as proPrintMe, ending in the manager's preview.
        ''' </summary>
        Protected Overridable Function proPrintPreview(ByVal args As ReportManagerParametersCancelEventArgs) As Boolean
            Dim boRet As Boolean = False

            If args.DataSetSource Is Nothing Then
                args.DataSetSource = Me.ConsumerDataSource
            End If

            'Set
            Me.ReportManager.Parameters = args
            'Open
            If Me.ReportManager.OnPreparingDataForReport(Me.ReportManager.Parameters) Then
                boRet = Me.ReportManager.PrintPreview(Me.ReportManager.Parameters)
            End If

            Return boRet
        End Function

        ''' <summary>
        ''' Same preparation as proPrintMe, ending in the manager's export.
        ''' </summary>
        Protected Overridable Function proExportMe(ByVal args As ReportManagerParametersCancelEventArgs) As Boolean
            Dim boRet As Boolean = False

            If args.DataSetSource Is Nothing Then
                args.DataSetSource = Me.ConsumerDataSource
            End If

            'Set
            Me.ReportManager.Parameters = args
            'Open
            If Me.ReportManager.OnPreparingDataForReport(Me.ReportManager.Parameters) Then
                boRet = Me.ReportManager.ExportReport(Me.ReportManager.Parameters)
            End If

            Return boRet
        End Function

        ''' <summary>
        ''' Share (Open Mail Client with file attachment)
        ''' </summary>
        Protected Overridable Function proShareMe(ByVal rowReportTarget As DataRow, ByRef cMapi As Framework.Core.clMAPI) As Boolean
            ' Builds arguments from the chosen report and the form's DataSet and prepares the
            ' data. It then exports a PDF to a new temporary file while a wait window is shown.
            ' Only a successful export is attached to a mail popup. Its subject is the tab text,
            ' and its body is the report title, a line break and the application title after
            ' "Inviato da". Export errors go to the event manager, and mail errors are logged;
            ' either makes the result False.
            Dim boRet As Boolean = False
            Dim args As New ReportManagerParametersCancelEventArgs(rowReportTarget, Me.ConsumerDataSource)
            Me.ReportManager.Parameters = args
            If Me.ReportManager.OnPreparingDataForReport(args) Then
                Dim FilePDF As String
                FilePDF = Framework.App.TempFiles.AddFile("PDF")
                Try
                    'Carico la waitwin che coprira il tempo di generazione del file
                    Framework.App.frmLoadingWaitWin.ShowWaitWin()
                    ' The wait window is closed in Finally, so it disappears even when the export
                    ' throws.
                    boRet = ReportManager.ExportReport(FilePDF, ExportFormatType.PortableDocFormat)
                Catch ex As Exception
                    boRet = False
                    BaseApp.Current.EventMan.Generate(ex)
                Finally
                    'Chiudo sempre la waitwin
                    Framework.App.frmLoadingWaitWin.CloseForm()
                    If boRet Then
                        Try
                            Dim sSubject As String = Me.TabText
                            Dim sMessage As String = BaseApp.GetStringFormat("{0}{1}Inviato da {2}", ReportManager.Parameters.ReportTitle, Environment.NewLine, BaseApp.Current.WindowsTitle)
                            ' The attachment must be added before SendMailPopup opens the mail
                            ' window.
                            cMapi.AddAttachment(FilePDF)
                            cMapi.SendMailPopup(sSubject, sMessage)
                            'sub-catch
                        Catch ex2 As Exception
                            boRet = False
                            'handle exception
                            BaseApp.Current.GlobalLogger.Append(ex2)
                        End Try
                    End If
                End Try
                '--FINE
            End If
            Return boRet
        End Function

        ''' <summary>
        ''' Share Windows.ApplicationModel.DataTransfer.DataPackage et al.
        ''' </summary>
        Protected Overridable Function proShareMe(ByVal rowReportTarget As DataRow, ByRef dtmHelper As Win32.Classes.DataTransferManagerHelper) As Boolean
            ' Same export flow as the mail variant, but the PDF is handed to the OS share UI. The
            ' package title is the tab text, its description is the report title, and its text
            ' appends a line break and "Inviato da" with the application title. The file name is
            ' the temporary PDF.
            Dim boRet As Boolean = False
            Dim args As New ReportManagerParametersCancelEventArgs(rowReportTarget, Me.ConsumerDataSource)
            Me.ReportManager.Parameters = args
            If Me.ReportManager.OnPreparingDataForReport(args) Then
                Dim FilePDF As String
                FilePDF = Framework.App.TempFiles.AddFile("PDF")
                Try
                    'Carico la waitwin che coprira il tempo di generazione del file
                    Framework.App.frmLoadingWaitWin.ShowWaitWin()
                    boRet = ReportManager.ExportReport(FilePDF, ExportFormatType.PortableDocFormat)
                Catch ex As Exception
                    boRet = False
                    BaseApp.Current.EventMan.Generate(ex)
                Finally
                    'Chiudo sempre la waitwin
                    Framework.App.frmLoadingWaitWin.CloseForm()
                    If boRet Then
                        Try
                            dtmHelper.DataPackageTitle = Me.TabText
                            ' The description is read back when composing the text, so the title
                            ' appears in both fields.
                            dtmHelper.DataPackageDescription = ReportManager.Parameters.ReportTitle
                            dtmHelper.DataPackageText = BaseApp.GetStringFormat("{0}{1}Inviato da {2}", dtmHelper.DataPackageDescription, Environment.NewLine, BaseApp.Current.WindowsTitle)
                            dtmHelper.DataPackageFileName = FilePDF
                            dtmHelper.ShowShareUI()
                            'sub-catch
                        Catch ex2 As Exception
                            boRet = False
                            'handle exception
                            BaseApp.Current.GlobalLogger.Append(ex2)
                        End Try
                    End If
                End Try
                '--FINE
            End If
            Return boRet
        End Function


#End Region

#Region "Form Binding Events"

        ''' <summary>
        ''' Raised for every BindingComplete of a binding made by proBindControl, before the form's
        ''' own change detection runs.
        ''' </summary>
        Public Custom Event eControlBindingComplete As EventHandler(Of BindingCompleteEventArgs)
            AddHandler(value As EventHandler(Of BindingCompleteEventArgs))
                Dim d As EventHandler(Of BindingCompleteEventArgs) = CType(Me.Events("eControlBindingComplete"), EventHandler(Of BindingCompleteEventArgs))
                If d Is Nothing Then
                    Me.Events.AddHandler("eControlBindingComplete", value)
                Else
                    Me.Events("eControlBindingComplete") = CType([Delegate].Combine(d, value), EventHandler(Of BindingCompleteEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of BindingCompleteEventArgs))
                Dim d As EventHandler(Of BindingCompleteEventArgs) = CType(Me.Events("eControlBindingComplete"), EventHandler(Of BindingCompleteEventArgs))
                If d Is Nothing Then
                    Me.Events.RemoveHandler("eControlBindingComplete", value)
                Else
                    Me.Events("eControlBindingComplete") = CType([Delegate].Remove(d, value), EventHandler(Of BindingCompleteEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As BindingCompleteEventArgs)
                Dim d As EventHandler(Of BindingCompleteEventArgs) = CType(Me.Events("eControlBindingComplete"), EventHandler(Of BindingCompleteEventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Forwards the event and then detects user edits. It reacts only when a value was
        ''' successfully written to the data source while the bound control has focus, which leaves
        ''' out loading and programmatic updates. OnChangedFieldValue then uses the field and value
        ''' recorded by OnControlParseValue.
        ''' </summary>
        Protected Overridable Sub OnControlBindingComplete(sender As Object, e As BindingCompleteEventArgs)
            If Not Me.Events("eControlBindingComplete") Is Nothing Then
                RaiseEvent eControlBindingComplete(sender, e)
            End If

            If e.BindingCompleteContext = BindingCompleteContext.DataSourceUpdate AndAlso e.BindingCompleteState = BindingCompleteState.Success AndAlso e.Binding.Control.Focused Then
                Me.OnChangedFieldValue()
            End If
        End Sub

        Public Custom Event eControlFormatValue As EventHandler(Of ConvertEventArgs)
            AddHandler(value As EventHandler(Of ConvertEventArgs))
                Dim d As EventHandler(Of ConvertEventArgs) = CType(Me.Events("eControlFormatValue"), EventHandler(Of ConvertEventArgs))
                If d Is Nothing Then
                    Me.Events.AddHandler("eControlFormatValue", value)
                Else
                    Me.Events("eControlFormatValue") = CType([Delegate].Combine(d, value), EventHandler(Of ConvertEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of ConvertEventArgs))
                Dim d As EventHandler(Of ConvertEventArgs) = CType(Me.Events("eControlFormatValue"), EventHandler(Of ConvertEventArgs))
                If d Is Nothing Then
                    Me.Events.RemoveHandler("eControlFormatValue", value)
                Else
                    Me.Events("eControlFormatValue") = CType([Delegate].Remove(d, value), EventHandler(Of ConvertEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As ConvertEventArgs)
                Dim d As EventHandler(Of ConvertEventArgs) = CType(Me.Events("eControlFormatValue"), EventHandler(Of ConvertEventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Forwards Format notifications, raised when a value travels from the data source to the
        ''' control, to eControlFormatValue subscribers.
        ''' </summary>
        Protected Overridable Sub OnControlFormatValue(sender As Object, e As ConvertEventArgs)
            If Not Me.Events("eControlFormatValue") Is Nothing Then
                RaiseEvent eControlFormatValue(sender, e)
            End If
        End Sub

        Public Custom Event eControlParseValue As EventHandler(Of ConvertEventArgs)
            AddHandler(value As EventHandler(Of ConvertEventArgs))
                Dim d As EventHandler(Of ConvertEventArgs) = CType(Me.Events("eControlParseValue"), EventHandler(Of ConvertEventArgs))
                If d Is Nothing Then
                    Me.Events.AddHandler("eControlParseValue", value)
                Else
                    Me.Events("eControlParseValue") = CType([Delegate].Combine(d, value), EventHandler(Of ConvertEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of ConvertEventArgs))
                Dim d As EventHandler(Of ConvertEventArgs) = CType(Me.Events("eControlParseValue"), EventHandler(Of ConvertEventArgs))
                If d Is Nothing Then
                    Me.Events.RemoveHandler("eControlParseValue", value)
                Else
                    Me.Events("eControlParseValue") = CType([Delegate].Remove(d, value), EventHandler(Of ConvertEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As ConvertEventArgs)
                Dim d As EventHandler(Of ConvertEventArgs) = CType(Me.Events("eControlParseValue"), EventHandler(Of ConvertEventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Runs when a control value is parsed on its way to the data source. Parse fires before
        ''' BindingComplete, so it records the field name and value first and OnChangedFieldValue
        ''' can pick them up. Subscribers then see, and may change, the converted value.
        ''' </summary>
        Protected Overridable Sub OnControlParseValue(sender As Object, e As ConvertEventArgs)
            Dim cBind As Windows.Forms.Binding = TryCast(sender, Windows.Forms.Binding)
            If Not sender Is Nothing AndAlso TypeOf (sender) Is Binding Then
                sLastParseField = cBind.BindingMemberInfo.BindingField
                objLastParseValue = e.Value
            End If
            If Not Me.Events("eControlParseValue") Is Nothing Then
                RaiseEvent eControlParseValue(sender, e)
            End If
        End Sub

        Public Custom Event eChangedFieldValue As EventHandler(Of FieldValueCancelEventArgs)
            AddHandler(value As EventHandler(Of FieldValueCancelEventArgs))
                Dim d As EventHandler(Of FieldValueCancelEventArgs) = CType(Me.Events("eChangedFieldValue"), EventHandler(Of FieldValueCancelEventArgs))
                If d Is Nothing Then
                    Me.Events.AddHandler("eChangedFieldValue", value)
                Else
                    Me.Events("eChangedFieldValue") = CType([Delegate].Combine(d, value), EventHandler(Of FieldValueCancelEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of FieldValueCancelEventArgs))
                Dim d As EventHandler(Of FieldValueCancelEventArgs) = CType(Me.Events("eChangedFieldValue"), EventHandler(Of FieldValueCancelEventArgs))
                If d Is Nothing Then
                    Me.Events.RemoveHandler("eChangedFieldValue", value)
                Else
                    Me.Events("eChangedFieldValue") = CType([Delegate].Remove(d, value), EventHandler(Of FieldValueCancelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As FieldValueCancelEventArgs)
                Dim d As EventHandler(Of FieldValueCancelEventArgs) = CType(Me.Events("eChangedFieldValue"), EventHandler(Of FieldValueCancelEventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Returns the ErrorMessage set by eChangedFieldValue handlers, or an empty string when
        ''' nobody subscribes.
        ''' </summary>
        Friend Overridable Function OnChangedFieldValue(sCampo As String, objValore As Object) As String
            If Not Me.Events("eChangedFieldValue") Is Nothing Then
                Dim e As New FieldValueCancelEventArgs(sCampo, objValore)
                RaiseEvent eChangedFieldValue(Me, e)
                Return e.ErrorMessage
            Else
                Return String.Empty
            End If
        End Function

        ''' <summary>
        ''' Consumes the last parsed field. It raises the change event, sets the modified flag,
        ''' passes the field, value and error text to IsModiChangedDelegate, then clears the record.
        ''' A second BindingComplete without a new Parse therefore does nothing and returns an empty
        ''' string.
        ''' </summary>
        Friend Overridable Function OnChangedFieldValue() As String
            Dim sErr As String = String.Empty
            If Not String.IsNullOrEmpty(sLastParseField) Then
                sErr = Me.OnChangedFieldValue(sLastParseField, objLastParseValue)
                boIsModi = True
                If Not Me.IsModiChangedDelegate Is Nothing Then
                    Dim eModi As New FieldValueCancelEventArgs(sLastParseField, objLastParseValue)
                    eModi.ErrorMessage = sErr
                    Me.IsModiChangedDelegate.Invoke(Me, eModi)
                End If
                sLastParseField = String.Empty
                objLastParseValue = Nothing
                Return sErr
            Else
                Return String.Empty
            End If
        End Function

        Public Custom Event eValidateFieldValue As EventHandler(Of FieldValueCancelEventArgs)
            AddHandler(value As EventHandler(Of FieldValueCancelEventArgs))
                Dim d As EventHandler(Of FieldValueCancelEventArgs) = CType(Me.Events("eValidateFieldValue"), EventHandler(Of FieldValueCancelEventArgs))
                If d Is Nothing Then
                    Me.Events.AddHandler("eValidateFieldValue", value)
                Else
                    Me.Events("eValidateFieldValue") = CType([Delegate].Combine(d, value), EventHandler(Of FieldValueCancelEventArgs))
                End If
            End AddHandler
            RemoveHandler(value As EventHandler(Of FieldValueCancelEventArgs))
                Dim d As EventHandler(Of FieldValueCancelEventArgs) = CType(Me.Events("eValidateFieldValue"), EventHandler(Of FieldValueCancelEventArgs))
                If d Is Nothing Then
                    Me.Events.RemoveHandler("eValidateFieldValue", value)
                Else
                    Me.Events("eValidateFieldValue") = CType([Delegate].Remove(d, value), EventHandler(Of FieldValueCancelEventArgs))
                End If
            End RemoveHandler
            RaiseEvent(sender As Object, e As FieldValueCancelEventArgs)
                Dim d As EventHandler(Of FieldValueCancelEventArgs) = CType(Me.Events("eValidateFieldValue"), EventHandler(Of FieldValueCancelEventArgs))
                If d IsNot Nothing Then
                    d.Invoke(sender, e)
                End If
            End RaiseEvent
        End Event

        ''' <summary>
        ''' Asks eValidateFieldValue subscribers to judge a value; a non-empty ErrorMessage marks
        ''' the field invalid, and no subscribers means valid.
        ''' </summary>
        Friend Overridable Function OnValidateFieldValue(sCampo As String, objValore As Object) As String
            If Not Me.Events("eValidateFieldValue") Is Nothing Then
                Dim e As New FieldValueCancelEventArgs(sCampo, objValore)
                RaiseEvent eValidateFieldValue(Me, e)
                Return e.ErrorMessage
            Else
                Return String.Empty
            End If
        End Function


#End Region

#Region "Form DataBinding"
        ''' <summary>
        ''' Field name to binding, filled by proBindControl. A later binding for the same field
        ''' replaces the earlier one, and proLoopValidation walks its keys on save.
        ''' </summary>
        Private dicDataBnd As New Dictionary(Of String, System.Windows.Forms.Binding)

        ''' <summary>
        ''' Returns Nothing for a field with no registered binding; proValidateField then reports it
        ''' as a null value.
        ''' </summary>
        Protected Overridable ReadOnly Property DataBindingItems(ByVal sKey As String) As System.Windows.Forms.Binding
            Get
                Dim objVal As System.Windows.Forms.Binding = Nothing
                If Not Me.dicDataBnd.TryGetValue(sKey, objVal) Then
                    objVal = Nothing
                End If
                Return objVal
            End Get
        End Property
#End Region

#Region "Form"

        ''' <summary>
        ''' Identity used when the docking layout is saved. For table "Progetto" it gives
        ''' "frmDoc,Progetto," followed by the record GUID, so a restored layout can reopen the same
        ''' record. Parameters must not be Nothing here.
        ''' </summary>
        Protected Overrides Function GetPersistString() As String
            Return "frmDoc," & Me.DataMemberTable & "," & Me.Parameters.ObjectGUID.ToString
        End Function

        Private cParameters As OpenDocFormEventArgs = Nothing
        ''' <summary>
        ''' Created by Init when a subclass has not supplied one; Sync and UpdateItem ask it for the
        ''' table's data object.
        ''' </summary>
        Protected factory As DataObjectFactory = Nothing
        ''' <summary>
        ''' Created by Init over the DataSet and table name; all control bindings share it.
        ''' </summary>
        Protected bsOggetto As BindingSource = Nothing

        ''' <summary>
        ''' Both branches give the table name, so new and existing records show the same window and
        ''' tab title.
        ''' </summary>
        Protected Overridable Sub proUpdateTitle()
            Dim sTitle As String = String.Empty
            If Me.Parameters.ObjectGUID = Guid.Empty Then
                sTitle &= Me.DataMemberTable
            Else
                sTitle &= Me.DataMemberTable
            End If
            Me.Text = sTitle
            Me.TabText = sTitle
        End Sub

        ''' <summary>
        ''' Asks the form manager to reveal the tree node stored under the NodeTree parameter. It
        ''' returns False when there are no parameters, no such entry or a Nothing value.
        ''' </summary>
        Protected Overridable Function proEnsureVisibleInTree() As Boolean
            Dim boRet As Boolean = False
            Dim objValue As Object = Nothing
            'Guid
            If Me.Parameters.HasParameters Then
                If Me.Parameters.Parameters.TryGetValue(enDefaultParameters.NodeTree.ToString, objValue) Then
                    If objValue IsNot Nothing Then
                        boRet = Framework.UI.FormManager.FormManager(Of WinManager).Current.EnsureVisibleInTree(objValue)
                    End If
                End If
            End If
            Return boRet
        End Function

#End Region

#Region "Validation"
        ''' <summary>
        ''' Field and value of the last parsed binding, written by OnControlParseValue and cleared
        ''' by OnChangedFieldValue.
        ''' </summary>
        Protected sLastParseField As String = String.Empty
        Protected objLastParseValue As Object = Nothing
        ''' <summary>
        ''' Attaches or detaches the row change and row deleted handlers on every table of the
        ''' DataSet. It does nothing while the DataSet is missing or empty. Calls must be paired,
        ''' since adding twice would make each change notify twice.
        ''' </summary>
        Protected Overridable Sub proDSTablesAddRemoveEventHandlers(ByVal boAdd As Boolean)
            If Not Me.ConsumerDataSource Is Nothing AndAlso Me.ConsumerDataSource.Tables.Count > 0 Then
                Dim dt As DataTable
                For Each dt In Me.ConsumerDataSource.Tables
                    If boAdd Then
                        'Add
                        AddHandler dt.RowChanged, AddressOf ds_table_Row_Changed
                        AddHandler dt.RowDeleted, AddressOf ds_table_Row_Deleted
                    Else
                        'Remove
                        RemoveHandler dt.RowChanged, AddressOf ds_table_Row_Changed
                        RemoveHandler dt.RowDeleted, AddressOf ds_table_Row_Deleted
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Validates every field that has a binding and gathers the errors one per line. For
        ''' example, two failing fields give a two-line message. When any error exists, the save is
        ''' allowed only if proERRValidation reports that no message was generated.
        ''' </summary>
        Protected Overridable Function proLoopValidation() As Boolean
            Dim stbMsg As System.Text.StringBuilder = Nothing
            Dim sRet As String = String.Empty
            Dim boRet As Boolean = True
            For Each cKey As String In Me.dicDataBnd.Keys
                sRet = Me.proValidateField(cKey)
                If Not String.IsNullOrEmpty(sRet) Then
                    If stbMsg Is Nothing Then
                        stbMsg = New System.Text.StringBuilder().AppendLine(sRet)
                    Else
                        stbMsg.AppendLine(sRet)
                    End If
                End If
            Next
            If Not stbMsg Is Nothing Then
                boRet = Not Me.proERRValidation(stbMsg.ToString)
            End If
            Return boRet
        End Function

        ''' <summary>
        ''' Reads the control's bound property by reflection, such as Text for a TextBox or Checked
        ''' for a CheckBox, so the current on-screen value is checked even before it reaches the
        ''' row. On error it shows a warning tooltip and a non-blinking ErrorProvider icon on the
        ''' left; on success both are cleared. A field without a binding is reported to the event
        ''' manager as a null value.
        ''' </summary>
        Protected Overridable Function proValidateField(ByVal sCampo As String) As String
            Dim sRet As String = String.Empty
            Dim bnd As System.Windows.Forms.Binding = Me.DataBindingItems(sCampo)
            If bnd IsNot Nothing AndAlso bnd.Control IsNot Nothing Then
                Dim objValore As Object = bnd.Control.GetType.GetProperty(bnd.PropertyName).GetValue(bnd.Control, Nothing)
                sRet = Me.OnValidateFieldValue(sCampo, objValore)

                If Not String.IsNullOrEmpty(sRet) Then
                    'Write error
                    'Setting error display properties
                    Me.tipError.IsBalloon = False
                    Me.tipError.ToolTipIcon = ToolTipIcon.Warning
                    Me.tipError.ToolTipTitle = BaseApp.GetString("Valore errato")

                    'New settings
                    Me.tipError.ShowAlways = True
                    Me.tipError.SetToolTip(bnd.Control, sRet)
                    Me.errProv.BlinkStyle = ErrorBlinkStyle.NeverBlink
                    Me.errProv.SetIconAlignment(bnd.Control, ErrorIconAlignment.MiddleLeft)
                    Me.errProv.SetError(bnd.Control, sRet)
                Else
                    'Clean error
                    Me.tipError.SetToolTip(bnd.Control, String.Empty)
                    Me.errProv.SetError(bnd.Control, String.Empty)
                End If
            Else
                ' This path touches no control, so a missing binding shows no tooltip or error
                ' icon.
                sRet = BaseApp.Current.EventMan.ValidateField(True, Me.DataMemberTable, sCampo, Framework.Core.Log.enFieldErrorType.NullValue)
            End If
            Return sRet
        End Function

        ''' <summary>
        ''' Validated handler attached by proBindControl to enabled bound controls. The control's
        ''' Tag holds the field name, set there when the Tag was empty, and the field is validated
        ''' so the error display updates when focus leaves. Its result is not used to block focus.
        ''' </summary>
        Private Sub control_Validated(sender As Object, e As EventArgs)
            Dim sCampo As String
            If sender IsNot Nothing AndAlso TypeOf (sender) Is Control Then
                Dim ctrl As Control = CType(sender, Control)
                If ctrl.Tag IsNot Nothing Then
                    sCampo = ctrl.Tag.ToString
                    'Validate single field
                    Me.proValidateField(sCampo)
                End If
            End If
        End Sub

#End Region

#Region "Enable Controls"
        ''' <summary>
        ''' Applies EnableControls recursively. A control with a non-blank Tag is treated as a data
        ''' control and its children are not visited, while untagged containers are searched
        ''' further.
        ''' </summary>
        Protected Sub proLoopEnable(ByRef ctrlRef As Control)
            Dim ctrl As Control
            If Not ctrlRef Is Nothing Then
                If (Not ctrlRef.Tag Is Nothing) AndAlso (Not String.IsNullOrEmpty(ctrlRef.Tag.ToString.Trim)) Then
                    Me.proEnableControl(ctrlRef)
                ElseIf (Not ctrlRef.Controls Is Nothing) AndAlso (ctrlRef.Controls.Count > 0) Then
                    For Each ctrl In ctrlRef.Controls : Me.proLoopEnable(ctrl) : Next
                End If
            End If
        End Sub
        ''' <summary>
        ''' Text boxes become read-only instead of disabled, so their text can still be selected and
        ''' copied. The authorizations grid locks its table. Every other control is enabled or
        ''' disabled as a whole.
        ''' </summary>
        Protected Sub proEnableControl(ByVal ctrl As Control)
            If TypeOf (ctrl) Is TextBox Then
                CType(ctrl, TextBox).ReadOnly = Not Me.EnableControls
            ElseIf TypeOf (ctrl) Is Framework.UI.Users.ucAutorizzazioni Then
                CType(ctrl, Framework.UI.Users.ucAutorizzazioni).ReadOnlyTable = Not Me.EnableControls
            Else
                ctrl.Enabled = Me.EnableControls
            End If
        End Sub

        ''' <summary>
        ''' Backing value for EnableControls, True until the form's load or authorization checks
        ''' change it.
        ''' </summary>
        Private boEnableControls As Boolean = True
#End Region

#Region "Binding Data"
        ''' <summary>
        ''' Recursively binds tagged controls. A tag is bound only when it names a column of the
        ''' form's table, and a tagged control's children are never searched even when its tag is
        ''' not a column. The DataSet must already contain the DataMemberTable table, so this runs
        ''' only after Sync has filled it.
        ''' </summary>
        Protected Sub proLoopBind(ByRef ctrlRef As Control)
            Dim ctrl As Control
            Dim sTag As String
            If Not ctrlRef Is Nothing Then
                If Not ctrlRef.Tag Is Nothing Then
                    sTag = ctrlRef.Tag.ToString
                    If Not String.IsNullOrEmpty(sTag) AndAlso Me.ConsumerDataSource.Tables(Me.DataMemberTable).Columns.IndexOf(sTag) >= 0 Then
                        Me.proBindingControl(ctrlRef, sTag, Me.bsOggetto)
                    End If
                ElseIf Not ctrlRef.Controls Is Nothing Then
                    For Each ctrl In ctrlRef.Controls : Me.proLoopBind(ctrl) : Next
                End If
            End If
        End Sub

        ''' <summary>
        ''' Chooses the bound property and update mode for each control type. Text boxes, check
        ''' boxes, combo boxes, grids, date pickers and list views write on each property change.
        ''' Labels never write back. Any other control binds Text and writes on validation. Null
        ''' values show as an empty string, unchecked or DBNull. The result goes to proBindControl,
        ''' which attaches the shared events.
        ''' </summary>
        Protected Overridable Sub proBindingControl(ByVal ctrl As Control, ByVal sCampo As String, ByRef bs As BindingSource)
            Dim bndCtrl As Windows.Forms.Binding = Nothing
            If TypeOf (ctrl) Is TextBox Then
                bndCtrl = New Windows.Forms.Binding("Text", bs, sCampo, True, DataSourceUpdateMode.OnPropertyChanged, String.Empty)
            ElseIf TypeOf (ctrl) Is Label Then
                bndCtrl = New Windows.Forms.Binding("Text", bs, sCampo, False, DataSourceUpdateMode.Never, String.Empty, String.Empty)
            ElseIf TypeOf (ctrl) Is CheckBox Then
                bndCtrl = New Windows.Forms.Binding("Checked", bs, sCampo, True, DataSourceUpdateMode.OnPropertyChanged, False)
            ElseIf TypeOf (ctrl) Is ComboBoxes.ucLocalListComboBox Then
                Try
                    Dim loc As ComboBoxes.ucLocalListComboBox = CType(ctrl, ComboBoxes.ucLocalListComboBox)
                    ' The locale combo also gets a read-only binding for its selected locale,
                    ' where a null value shows as "IT", alongside the SelectedIndex binding that
                    ' writes back through its own format and parse handlers.
                    Dim bndLocale As Windows.Forms.Binding = New Windows.Forms.Binding("SelectedLocaleCI", bs, sCampo, True, DataSourceUpdateMode.Never, "IT")
                    'Binding Locale
                    ctrl.DataBindings.Add(bndLocale)
                    bndCtrl = New Windows.Forms.Binding("SelectedIndex", bs, sCampo, True, DataSourceUpdateMode.OnPropertyChanged, String.Empty)
                    'Events
                    AddHandler bndCtrl.BindingComplete, AddressOf loc.proBindingCompleteLocale
                    AddHandler bndCtrl.Format, AddressOf loc.proFormatLocale
                    AddHandler bndCtrl.Parse, AddressOf loc.proParseLocale
                Catch ex As Exception
                    ' If building the locale bindings fails, no binding is passed on and the
                    ' control stays unbound.
                    bndCtrl = Nothing
                End Try
            ElseIf TypeOf (ctrl) Is ComboBoxes.ucComboBox Then
                bndCtrl = New Windows.Forms.Binding("SelectedValue", bs, sCampo, True, DataSourceUpdateMode.OnPropertyChanged, Convert.DBNull)
            ElseIf TypeOf (ctrl) Is ComboBox Then
                bndCtrl = New Windows.Forms.Binding("SelectedValue", bs, sCampo, True, DataSourceUpdateMode.OnPropertyChanged, Convert.DBNull)
            ElseIf TypeOf (ctrl) Is Framework.UI.Grid.ucGrid Then
                bndCtrl = New Windows.Forms.Binding("MyValue", bs, sCampo, True, DataSourceUpdateMode.OnPropertyChanged, Nothing)
            ElseIf TypeOf (ctrl) Is DateTimePicker Then
                bndCtrl = New Windows.Forms.Binding("Value", bs, sCampo, True, DataSourceUpdateMode.OnPropertyChanged, Nothing)
            ElseIf TypeOf (ctrl) Is List.ucBaseDataListView Then
                Dim lv As List.ucBaseDataListView = CType(ctrl, List.ucBaseDataListView)
                ' The list view maps between its selected index and the key value through its own
                ' Format and Parse handlers, attached below.
                bndCtrl = New Windows.Forms.Binding("SelectedIndex", bs, sCampo, True, DataSourceUpdateMode.OnPropertyChanged)
                'Events
                AddHandler bndCtrl.BindingComplete, AddressOf lv.OnBindingCompletePrimaryKey
                AddHandler bndCtrl.Format, AddressOf lv.OnFormatPrimaryKey
                AddHandler bndCtrl.Parse, AddressOf lv.OnParsePrimaryKey
            Else
                ' Falls back to Text with formatting off, and writes only when the control
                ' validates.
                bndCtrl = New Windows.Forms.Binding("Text", bs, sCampo, False, DataSourceUpdateMode.OnValidation, String.Empty, String.Empty)
            End If
            Me.proBindControl(ctrl, sCampo, bndCtrl)

        End Sub

        ''' <summary>
        ''' Attaches one binding to a control and registers it. Any existing binding on the same
        ''' property is removed together with its handlers, and the new one is added and recorded
        ''' under the field name. A control without a tag is tagged with the field. Enabled state is
        ''' read before binding, and only enabled controls get the Parse and Validated handlers.
        ''' </summary>
        Protected Overridable Sub proBindControl(ByVal ctrl As Control, ByVal sCampo As String, ByVal bnd As Windows.Forms.Binding)
            Dim boEnabled As Boolean
            If Not bnd Is Nothing Then
                boEnabled = ctrl.Enabled
                ' The bindings that write on each change are made with formatting enabled, which raises
                ' BindingComplete for each write; Mono's Binding constructors drop that argument.
                If bnd.DataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged Then bnd.FormattingEnabled = True
                'Add Binding to newly created field
                'Events
                AddHandler bnd.BindingComplete, AddressOf OnControlBindingComplete
                AddHandler bnd.Format, AddressOf OnControlFormatValue
                If boEnabled Then 'Write value to DataTable only if control is enabled 
                    AddHandler bnd.Parse, AddressOf OnControlParseValue
                End If
                If ctrl.DataBindings.Count > 0 Then
                    'AGGIUNGO GLI EVENTI AI CONTROLLI
                    'aggiungo l'evento di validazione di tipo ancillare che scatenera' la validazione
                    'del campo relativo al controllo bloccando il focus del form
                    Dim lstBnd As List(Of Windows.Forms.Binding) = Nothing
                    ' Matching bindings are collected first and removed afterwards, because
                    ' removing from DataBindings inside this loop would break the enumeration.
                    For Each bndToRemove As Windows.Forms.Binding In ctrl.DataBindings
                        If bndToRemove.PropertyName = bnd.PropertyName Then
                            'rimuovo il vecchio bind
                            If lstBnd Is Nothing Then
                                lstBnd = New List(Of System.Windows.Forms.Binding)({bndToRemove})
                            Else
                                lstBnd.Add(bndToRemove)
                            End If
                        End If
                    Next

                    If Not lstBnd Is Nothing Then
                        'Remove Validation --> Lost Focus
                        RemoveHandler ctrl.Validated, AddressOf control_Validated
                        For Each bndExisting As Windows.Forms.Binding In lstBnd
                            'Remove Events on Data --> Control
                            'Events
                            RemoveHandler bndExisting.BindingComplete, AddressOf OnControlBindingComplete
                            RemoveHandler bndExisting.Format, AddressOf OnControlFormatValue
                            RemoveHandler bndExisting.Parse, AddressOf OnControlParseValue
                            ctrl.DataBindings.Remove(bndExisting)
                        Next
                    End If
                End If

                'Add Binding to newly created field
                ctrl.DataBindings.Add(bnd)
                ' The newest binding wins, so validation reads the value from the control bound
                ' last for a field.
                If Not dicDataBnd.ContainsKey(sCampo) Then
                    dicDataBnd.Add(sCampo, bnd)
                Else
                    dicDataBnd(sCampo) = bnd
                End If
                ' Keeps Tag equal to the field for bindings made in code, so control_Validated and
                ' proLoopEnable recognise the control; a tag already set is kept.
                If ctrl.Tag Is Nothing Then
                    ctrl.Tag = sCampo
                ElseIf String.IsNullOrEmpty(ctrl.Tag) Then
                    ctrl.Tag = sCampo
                End If

                If boEnabled Then
                    'Keep Field validated when lost focus
                    'Add Validation --> Lost Focus
                    AddHandler ctrl.Validated, AddressOf control_Validated
                End If

            End If
        End Sub

        ''' <summary>
        ''' Removes every binding from a control with its handlers and Validated subscription. A
        ''' dictionary entry is dropped only when it still points at this binding, so a field
        ''' rebound on another control keeps its entry.
        ''' </summary>
        Protected Overridable Sub proUnBindControl(ByVal ctrl As Control)
            If Not ctrl Is Nothing Then
                If ctrl.DataBindings.Count > 0 Then
                    Dim allBnd As List(Of Windows.Forms.Binding) = Nothing
                    For Each bnd As Windows.Forms.Binding In ctrl.DataBindings
                        If allBnd Is Nothing Then
                            allBnd = New List(Of Windows.Forms.Binding)({bnd})
                        Else
                            allBnd.Add(bnd)
                        End If
                    Next
                    If allBnd IsNot Nothing Then
                        'Keep Field validated when lost focus (REMOVE)
                        RemoveHandler ctrl.Validated, AddressOf control_Validated
                        For Each bnd As Binding In allBnd
                            If Me.dicDataBnd.ContainsKey(bnd.BindingMemberInfo.BindingField) Then
                                If Me.dicDataBnd(bnd.BindingMemberInfo.BindingField) Is bnd Then
                                    'Remove element if equals
                                    Me.dicDataBnd.Remove(bnd.BindingMemberInfo.BindingField)
                                End If
                            End If
                            'Events ((REMOVE))
                            RemoveHandler bnd.BindingComplete, AddressOf OnControlBindingComplete
                            RemoveHandler bnd.Format, AddressOf OnControlFormatValue
                            RemoveHandler bnd.Parse, AddressOf OnControlParseValue
                            ctrl.DataBindings.Remove(bnd)
                        Next

                    End If
                End If
            End If
        End Sub

#End Region

#Region "Resources"
        ''' <summary>
        ''' Record code shown in messages. A value assigned by a subclass or already found is
        ''' returned directly. Otherwise it is looked up in the form's table.
        ''' </summary>
        Public Overridable Property CI As String
            Get
                If Not String.IsNullOrEmpty(sCI) Then
                    Return Me.sCI
                Else
                    Return Me.CI(Me.DataMemberTable)
                End If
            End Get
            Protected Set(value As String)
                Me.sCI = value
            End Set
        End Property
        Private sCI As String = String.Empty
        ''' <summary>
        ''' Finds the row whose primary key equals ObjectGUID and copies its CI column into the
        ''' cache. A missing row or column leaves the cache unchanged. An exception, for example
        ''' when the table is absent or has no primary key, clears the cache, logs the error and
        ''' returns an empty string.
        ''' </summary>
        Protected Overridable ReadOnly Property CI(sTable As String) As String
            Get
                Try
                    Dim row As DataRow = Me.ConsumerDataSource.Tables(sTable).Rows.Find(Me.Parameters.ObjectGUID)
                    If Not row Is Nothing AndAlso Me.ConsumerDataSource.Tables(sTable).Columns.Contains("CI") Then
                        Me.sCI = CStr(row.Item("CI"))
                    End If
                Catch ex As Exception
                    Me.sCI = String.Empty
                    BaseApp.Current.GlobalLogger.Append(ex)
                End Try
                Return Me.sCI
            End Get
        End Property
#End Region

#Region "enabled controls"
        ''' <summary>
        ''' Setting a new value walks all controls. Setting False always walks them, even if already
        ''' False, so disabling also reaches controls added later, while setting True twice in a row
        ''' does not.
        ''' </summary>
        Public Overridable Property EnableControls As Boolean
            Get
                Return Me.boEnableControls
            End Get
            Set(ByVal value As Boolean)
                If (value <> Me.boEnableControls) Or value = False Then
                    Me.boEnableControls = value
                    Dim ctrl As Control
                    For Each ctrl In Me.Controls : Me.proLoopEnable(ctrl) : Next
                End If
            End Set
        End Property
#End Region

#Region "Events"

        ''' <summary>
        ''' Each time the docked form is activated, the navigation tree is synced to its record; a
        ''' floating window does not move the tree.
        ''' </summary>
        Private Sub frmDoc_Activated(sender As Object, e As EventArgs) Handles Me.Activated
            If Not Me.DockState = WeifenLuo.WinFormsUI.Docking.DockState.Float Then
                Me.proEnsureVisibleInTree()
            End If
        End Sub

        ''' <summary>
        ''' A floating window shows its own menu, toolbar and status bar, while a docked one hides
        ''' them.
        ''' </summary>
        Private Sub frmDoc_DockStateChanged(sender As Object, e As EventArgs) Handles Me.DockStateChanged
            If Me.DockState = WeifenLuo.WinFormsUI.Docking.DockState.Float Then
                barMenu.Visible = True
                barMenu.RenderMode = ToolStripRenderMode.ManagerRenderMode
                barMain.Visible = True
                barStatus.Visible = True
            Else
                barMenu.Visible = False
                barMain.Visible = False
                barStatus.Visible = False
            End If
        End Sub

        ''' <summary>
        ''' Sets the help file. If the record has not synced, the controls are disabled, and the
        ''' menu and toolbar states are then set to match.
        ''' </summary>
        Private Sub frmDoc_Load(sender As Object, e As EventArgs) Handles Me.Load
            hlpProv.HelpNamespace = BaseApp.HelpFile
            If Me.isSync = False Then
                Me.EnableControls = False
            End If
            Me.proDisableButtons()
        End Sub

        ''' <summary>
        ''' Older load path that runs Init and Sync itself under a wait cursor when a table name is
        ''' set. Any exception marks the record unsynced and displays the generated message. If
        ''' loading did not succeed, controls are disabled, and the button states are always
        ''' refreshed.
        ''' </summary>
        <Obsolete("Use OpenDOC defined in WinManager")>
        Private Sub frmDoc_Load_Legacy(sender As Object, e As EventArgs)
            ''--INIZIO
            Dim boRet As Boolean = False
            Try
                hlpProv.HelpNamespace = BaseApp.HelpFile
                If Not String.IsNullOrEmpty(Me.DataMemberTable) Then
                    Using New clWaitCursor
                        If Me.Init Then
                            boRet = Me.Sync
                        End If
                    End Using
                End If
                '--END OF TRY
            Catch ex As Exception
                Me.isSync = False
                If Me.proErrSync(ex) Then
                    BaseApp.Current.EventMan.Display()
                End If
                '--END OF CATCH
            Finally
                If Not boRet Then
                    Me.EnableControls = False
                End If
                Me.proDisableButtons()
                '--END OF FINALLY
            End Try
        End Sub

        ''' <summary>
        ''' Checks for unsaved changes only while modified and only when proERRUnsaved generated a
        ''' message to display. Yes saves, and the form closes only if the save succeeds; otherwise
        ''' the errors are shown and closing is cancelled. No discards the changes and Cancel keeps
        ''' the form open. If no message was generated, the form closes without asking.
        ''' </summary>
        Private Sub frmDoc_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
            If Me.isModi Then
                If Me.proERRUnsaved() Then
                    Dim oRes As Framework.Core.Log.enMsgBoxResult = BaseApp.Current.EventMan.Display()
                    Select Case oRes
                        Case Framework.Core.Log.enMsgBoxResult.Yes
                            Dim boRes As Boolean = False
                            Using New clWaitCursor
                                boRes = Me.UpdateItem
                            End Using
                            If boRes Then
                                e.Cancel = False
                            Else
                                BaseApp.Current.EventMan.Display()
                                e.Cancel = True
                            End If
                        Case Framework.Core.Log.enMsgBoxResult.No
                            e.Cancel = False
                        Case Framework.Core.Log.enMsgBoxResult.Cancel
                            e.Cancel = True
                    End Select
                End If
            End If
        End Sub

        ''' <summary>
        ''' Passes every row change in any table to IsModiChangedDelegate, so the Save items refresh
        ''' as soon as data changes; these handlers are detached during loading and saving.
        ''' </summary>
        Private Sub ds_table_Row_Changed(sender As Object, e As DataRowChangeEventArgs)
            If Not Me.IsModiChangedDelegate Is Nothing Then
                Me.IsModiChangedDelegate.Invoke(sender, e)
            End If
        End Sub
        ''' <summary>
        ''' Deletions notify the same delegate, so removing a row also enables Save.
        ''' </summary>
        Private Sub ds_table_Row_Deleted(sender As Object, e As DataRowChangeEventArgs)
            If Not Me.IsModiChangedDelegate Is Nothing Then
                Me.IsModiChangedDelegate.Invoke(sender, e)
            End If
        End Sub
#End Region

    End Class

End Namespace
