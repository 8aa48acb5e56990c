' Gives application windows a shared base that routes the OK, Cancel and Help buttons through one
' cancelable ExecuteUICommand event, and wraps creating, loading and saving data in a cycle of
' cancelable "before" events followed by overridable hooks. Four flags (isInit, isSync, isModi,
' isDel) hold the data state; the CRUD methods set them, and they drive whether OK is enabled and
' whether closing prompts to save. The constructor resets the flags, creates the BindingSource and
' wires the buttons. A derived window then calls Init, which raises eSyncExternal, before NewItem,
' Sync or UpdateItem do anything, and proBindControls attaches a binder once Source exists.
' Failures become messages generated through BaseApp.Current.EventMan and shown with Display.
Imports System.ComponentModel

Imports Jallavik.Framework.App
Imports Jallavik.Framework.Core.Log
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.UI.Data
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.FormManager.Interfaces
Imports Jallavik.Framework.UI.Menu

Namespace FormManager.Forms
''' <summary>
''' Base class for all the application forms.
''' Compared with the plain .NET forms frmPro has basic facilities of DataBinding, ErrorChecking and Initialization already built-in.
''' </summary>
Public MustInherit Class frmPro
    Inherits Form
    Implements ISupportContextMenuClick, IDataCRUDEvents, IDataCRUDOperations, IAppWinStyle, IVerySimpleBinderSource, IFormManagerSupport(Of OpenProFormEventArgs)
#Region "Commands"
    ''' <summary>
    ''' Returns False when nobody has subscribed, so callers cannot tell "no listener" from
    ''' "cancelled". Otherwise it returns True unless a handler set Cancel. All handlers share one
    ''' args object, so a later handler sees the Managed and Cancel values left by an earlier one.
    ''' </summary>
    Protected Function OnExecuteUICommand(ByVal sender As Object, ByVal sName As String, objValue As Object) As Boolean Implements ISupportContextMenuClick.OnExecuteUICommand
        Dim boOut As Boolean = False
        If Not Events("ExecuteUICommand") Is Nothing Then
            Dim e As New ExecuteUICommandCancelEventArgs(sName, objValue)
            RaiseEvent ExecuteUICommand(sender, e)
            boOut = Not e.Cancel
        End If

        Return boOut
    End Function

#Region "Overriden events"
    ''' <summary>
    ''' The delegate lives in the form's Events list under the string key "ExecuteUICommand", which
    ''' OnExecuteUICommand also checks, so every accessor must use the same key. Delegate.Combine
    ''' appends to the invocation list, so handlers run in subscription order.
    ''' </summary>
    Public Custom Event ExecuteUICommand As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) Implements ISupportContextMenuClick.ExecuteUICommand
        AddHandler(value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            Dim handler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = DirectCast(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If handler Is Nothing Then
                Me.Events.AddHandler("ExecuteUICommand", value)
            Else
                Me.Events("ExecuteUICommand") = [Delegate].Combine(handler, value)
            End If
        End AddHandler
        RemoveHandler(value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            Dim handler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = DirectCast(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If handler Is Nothing Then
                Me.Events.RemoveHandler("ExecuteUICommand", value)
            Else
                Me.Events("ExecuteUICommand") = [Delegate].Remove(handler, value)
            End If
        End RemoveHandler
        RaiseEvent(sender As Object, e As ExecuteUICommandCancelEventArgs)
            Dim handler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = DirectCast(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            ' Raising with no subscribers does nothing.
            If handler IsNot Nothing Then handler.Invoke(sender, e)
        End RaiseEvent
    End Event
#End Region

    ''' <summary>
    ''' Subscribed in InitializeCommands from the base constructor, so handlers attached later run
    ''' after this one. For the three standard buttons they see Managed already True.
    ''' </summary>
    Private Sub frmPro_ExecuteUICommand(sender As Object, e As ExecuteUICommandCancelEventArgs)
        ' A command already marked as managed by an earlier handler is left alone.
        If e.Managed Then Exit Sub

        Dim ok As Boolean = True
        ' Managed is set before the work and reset to False for any other sender, so later
        ' handlers can take over commands this form does not know.
        e.Managed = True
        ' OK closes the window only after a successful save; if the save fails, the error is shown and
        ' the window stays open.
        If sender Is buOk Then
            ok = UpdateItem()
            If ok Then Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ElseIf sender Is buCancel Then
            ' The base RollBack returns True, so unless it is overridden Cancel closes the window
            ' with DialogResult.Cancel.
            ok = RollBack()
            If ok Then Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        ElseIf sender Is buHelp Then
            ' Help leaves ok at True, so the command ends with Cancel = False.
            System.Windows.Forms.Help.ShowHelp(Me, hlpProv.HelpNamespace, hlpProv.GetHelpKeyword(Me))
        Else
            e.Managed = False
        End If

        ' A failed save or rollback shows the message queued by the error helpers (for example
        ' proErrUpdateItem) and sets Cancel, so OnExecuteUICommand reports False to the caller.
        If Not ok Then
            BaseApp.Current.EventMan.Display()
            e.Cancel = True
        Else
            e.Cancel = False
        End If
    End Sub
    ''' <summary>
    ''' Detaches every handler InitializeCommands attached, including itself, so a closed form keeps
    ''' no references through its buttons.
    ''' </summary>
    Private Sub frmPro_FormClosed_Commands(sender As Object, e As FormClosedEventArgs)
        RemoveHandler Me.ExecuteUICommand, AddressOf frmPro_ExecuteUICommand
        RemoveHandler buOk.Click, AddressOf cmd_Click
        RemoveHandler buCancel.Click, AddressOf cmd_Click
        RemoveHandler buHelp.Click, AddressOf cmd_Click
        RemoveHandler Me.FormClosed, AddressOf frmPro_FormClosed_Commands
    End Sub
    ''' <summary>
    ''' Turns a button click into a command: the control's Name becomes the command name and its Tag
    ''' the value. Only the three buttons are wired here, so the cast holds for them.
    ''' </summary>
    Private Sub cmd_Click(ByVal sender As Object, e As EventArgs)
        Dim cmd As Control
        cmd = DirectCast(sender, Control)
        OnExecuteUICommand(sender, cmd.Name, cmd.Tag)
    End Sub
    ''' <summary>
    ''' Either all command handlers are attached or, if any step throws, all are detached again and
    ''' the exception is logged instead of propagating out of the constructor.
    ''' </summary>
    Private Sub InitializeCommands()
        Try
            AddHandler Me.ExecuteUICommand, AddressOf frmPro_ExecuteUICommand
            ' Mono closes a dialog before its button's Click runs: OK closes the window once the save succeeded.
            buOk.DialogResult = System.Windows.Forms.DialogResult.None
            AddHandler buOk.Click, AddressOf cmd_Click
            AddHandler buCancel.Click, AddressOf cmd_Click
            AddHandler buHelp.Click, AddressOf cmd_Click
            ' Cleanup is hooked to FormClosed last, after the button handlers it removes.
            AddHandler Me.FormClosed, AddressOf frmPro_FormClosed_Commands
        Catch ex As Exception
            RemoveHandler Me.ExecuteUICommand, AddressOf frmPro_ExecuteUICommand
            RemoveHandler buOk.Click, AddressOf cmd_Click
            RemoveHandler buCancel.Click, AddressOf cmd_Click
            RemoveHandler buHelp.Click, AddressOf cmd_Click
            RemoveHandler Me.FormClosed, AddressOf frmPro_FormClosed_Commands
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub
#End Region

#Region "CRUD features"
    ''' <summary>
    ''' With no subscribers the result is True, so a window without external setup initializes at
    ''' once. Init stores this result in isInit: a handler that sets e.Cancel = True makes it False,
    ''' and then NewItem, Sync and UpdateItem do nothing.
    ''' </summary>
    Protected Overridable Function OnSyncExternal() As Boolean Implements IDataCRUDEvents.OnSyncExternal
        If Not Events("eSyncExternal") Is Nothing Then
            Dim e As New CancelEventArgs
            RaiseEvent eSyncExternal(Me, e)
            Return Not e.Cancel
        Else
            Return True
        End If
    End Function
#Region "Overriden events"
    ''' <summary>
    ''' Same storage pattern as ExecuteUICommand, keyed "eSyncExternal".
    ''' </summary>
    Public Custom Event eSyncExternal As EventHandler(Of CancelEventArgs) Implements IDataCRUDEvents.eSyncExternal
        AddHandler(value As EventHandler(Of CancelEventArgs))
            Dim handler As EventHandler(Of CancelEventArgs) = DirectCast(Me.Events("eSyncExternal"), EventHandler(Of CancelEventArgs))
            If handler Is Nothing Then
                Me.Events.AddHandler("eSyncExternal", value)
            Else
                Me.Events("eSyncExternal") = [Delegate].Combine(handler, value)
            End If
        End AddHandler
        RemoveHandler(value As EventHandler(Of CancelEventArgs))
            Dim handler As EventHandler(Of CancelEventArgs) = DirectCast(Me.Events("eSyncExternal"), EventHandler(Of CancelEventArgs))
            If handler Is Nothing Then
                Me.Events.RemoveHandler("eSyncExternal", value)
            Else
                Me.Events("eSyncExternal") = [Delegate].Remove(handler, value)
            End If
        End RemoveHandler
        RaiseEvent(sender As Object, e As CancelEventArgs)
            Dim handler As EventHandler(Of CancelEventArgs) = DirectCast(Me.Events("eSyncExternal"), EventHandler(Of CancelEventArgs))
            If handler IsNot Nothing Then handler.Invoke(sender, e)
        End RaiseEvent
    End Event
#End Region
    ''' <summary>
    ''' Gate for NewItem: True without subscribers, otherwise True unless a handler cancelled.
    ''' </summary>
    Protected Overridable Function OnBeforeNewItem() As Boolean Implements IDataCRUDEvents.OnBeforeNewItem
        If Not Events("eBeforeNewItem") Is Nothing Then
            Dim e As New CancelEventArgs
            RaiseEvent eBeforeNewItem(Me, e)
            Return Not e.Cancel
        Else
            Return True
        End If
    End Function
#Region "Overriden events"
    Public Custom Event eBeforeNewItem As EventHandler(Of CancelEventArgs) Implements IDataCRUDEvents.eBeforeNewItem
        AddHandler(value As EventHandler(Of CancelEventArgs))
            Dim handler As EventHandler(Of CancelEventArgs) = DirectCast(Me.Events("eBeforeNewItem"), EventHandler(Of CancelEventArgs))
            If handler Is Nothing Then
                Me.Events.AddHandler("eBeforeNewItem", value)
            Else
                Me.Events("eBeforeNewItem") = [Delegate].Combine(handler, value)
            End If
        End AddHandler
        RemoveHandler(value As EventHandler(Of CancelEventArgs))
            Dim handler As EventHandler(Of CancelEventArgs) = DirectCast(Me.Events("eBeforeNewItem"), EventHandler(Of CancelEventArgs))
            If handler Is Nothing Then
                Me.Events.RemoveHandler("eBeforeNewItem", value)
            Else
                Me.Events("eBeforeNewItem") = [Delegate].Remove(handler, value)
            End If
        End RemoveHandler
        RaiseEvent(sender As Object, e As CancelEventArgs)
            Dim handler As EventHandler(Of CancelEventArgs) = DirectCast(Me.Events("eBeforeNewItem"), EventHandler(Of CancelEventArgs))
            If handler IsNot Nothing Then handler.Invoke(sender, e)
        End RaiseEvent
    End Event
#End Region
    ''' <summary>
    ''' Gate for Sync. Unlike NewItem, a cancel here leaves isSync untouched, so Sync then reports
    ''' whatever value the flag held before.
    ''' </summary>
    Protected Overridable Function OnBeforeSync() As Boolean Implements IDataCRUDEvents.OnBeforeSync
        If Not Events("eBeforeSync") Is Nothing Then
            Dim e As New CancelEventArgs
            RaiseEvent eBeforeSync(Me, e)
            Return Not e.Cancel
        Else
            Return True
        End If
    End Function
#Region "Overriden events"
    Public Custom Event eBeforeSync As EventHandler(Of CancelEventArgs) Implements IDataCRUDEvents.eBeforeSync
        AddHandler(value As EventHandler(Of CancelEventArgs))
            Dim handler As EventHandler(Of CancelEventArgs) = DirectCast(Me.Events("eBeforeSync"), EventHandler(Of CancelEventArgs))
            If handler Is Nothing Then
                Me.Events.AddHandler("eBeforeSync", value)
            Else
                Me.Events("eBeforeSync") = [Delegate].Combine(handler, value)
            End If
        End AddHandler
        RemoveHandler(value As EventHandler(Of CancelEventArgs))
            Dim handler As EventHandler(Of CancelEventArgs) = DirectCast(Me.Events("eBeforeSync"), EventHandler(Of CancelEventArgs))
            If handler Is Nothing Then
                Me.Events.RemoveHandler("eBeforeSync", value)
            Else
                Me.Events("eBeforeSync") = [Delegate].Remove(handler, value)
            End If
        End RemoveHandler
        RaiseEvent(sender As Object, e As CancelEventArgs)
            Dim handler As EventHandler(Of CancelEventArgs) = DirectCast(Me.Events("eBeforeSync"), EventHandler(Of CancelEventArgs))
            If handler IsNot Nothing Then handler.Invoke(sender, e)
        End RaiseEvent
    End Event
#End Region
    ''' <summary>
    ''' Gate for UpdateItem. A cancel leaves isModi True, so UpdateItem reports an update error and
    ''' returns False.
    ''' </summary>
    Protected Overridable Function OnBeforeUpdate() As Boolean Implements IDataCRUDEvents.OnBeforeUpdate
        If Not Events("eBeforeUpdate") Is Nothing Then
            Dim e As New CancelEventArgs
            RaiseEvent eBeforeUpdate(Me, e)
            Return Not e.Cancel
        Else
            Return True
        End If
    End Function
#Region "Overriden events"
    Public Custom Event eBeforeUpdate As EventHandler(Of CancelEventArgs) Implements IDataCRUDEvents.eBeforeUpdate
        AddHandler(value As EventHandler(Of CancelEventArgs))
            Dim handler As EventHandler(Of CancelEventArgs) = DirectCast(Me.Events("eBeforeUpdate"), EventHandler(Of CancelEventArgs))
            If handler Is Nothing Then
                Me.Events.AddHandler("eBeforeUpdate", value)
            Else
                Me.Events("eBeforeUpdate") = [Delegate].Combine(handler, value)
            End If
        End AddHandler
        RemoveHandler(value As EventHandler(Of CancelEventArgs))
            Dim handler As EventHandler(Of CancelEventArgs) = DirectCast(Me.Events("eBeforeUpdate"), EventHandler(Of CancelEventArgs))
            If handler Is Nothing Then
                Me.Events.RemoveHandler("eBeforeUpdate", value)
            Else
                Me.Events("eBeforeUpdate") = [Delegate].Remove(handler, value)
            End If
        End RemoveHandler
        RaiseEvent(sender As Object, e As CancelEventArgs)
            Dim handler As EventHandler(Of CancelEventArgs) = DirectCast(Me.Events("eBeforeUpdate"), EventHandler(Of CancelEventArgs))
            If handler IsNot Nothing Then handler.Invoke(sender, e)
        End RaiseEvent
    End Event
#End Region
    ''' <summary>
    ''' The base hooks return False: a window that creates, loads or saves its data overrides them.
    ''' </summary>
    Protected Overridable Function OnNewItem() As Boolean Implements IDataCRUDEvents.OnNewItem
        Return False
    End Function

    Protected Overridable Function OnSync() As Boolean Implements IDataCRUDEvents.OnSync
        ' Returning False makes Sync store isSync = False and report a sync error.
        Return False
    End Function

    Protected Overridable Function OnUpdate() As Boolean Implements IDataCRUDEvents.OnUpdate
        ' Returning False leaves isModi True, so UpdateItem reports an update error.
        Return False
    End Function

    ''' <summary>
    ''' Raised by UpdateItem after every save attempt. After Init, frmPro_eIsModiChanged is
    ''' subscribed to it and updates the OK button from isModi.
    ''' </summary>
    Protected Overridable Sub OnIsModiChanged() Implements IDataCRUDEvents.OnIsModiChanged
        If Not Events("eIsModiChanged") Is Nothing Then RaiseEvent eIsModiChanged(Me, EventArgs.Empty)
    End Sub
#Region "Overriden events"
    Public Custom Event eIsModiChanged As EventHandler(Of EventArgs) Implements IDataCRUDEvents.eIsModiChanged
        AddHandler(value As EventHandler(Of EventArgs))
            Dim handler As EventHandler(Of EventArgs) = DirectCast(Me.Events("eIsModiChanged"), EventHandler(Of EventArgs))
            If handler Is Nothing Then
                Me.Events.AddHandler("eIsModiChanged", value)
            Else
                Me.Events("eIsModiChanged") = [Delegate].Combine(handler, value)
            End If
        End AddHandler
        RemoveHandler(value As EventHandler(Of EventArgs))
            Dim handler As EventHandler(Of EventArgs) = DirectCast(Me.Events("eIsModiChanged"), EventHandler(Of EventArgs))
            If handler Is Nothing Then
                Me.Events.RemoveHandler("eIsModiChanged", value)
            Else
                Me.Events("eIsModiChanged") = [Delegate].Remove(handler, value)
            End If
        End RemoveHandler
        RaiseEvent(sender As Object, e As EventArgs)
            Dim handler As EventHandler(Of EventArgs) = DirectCast(Me.Events("eIsModiChanged"), EventHandler(Of EventArgs))
            If handler IsNot Nothing Then handler.Invoke(sender, e)
        End RaiseEvent
    End Event
#End Region

    ''' <summary>
    ''' Only Init sets this to True; InitializeCRUDOperations clears the backing field directly.
    ''' </summary>
    Public Overridable Property isInit As Boolean Implements IDataCRUDOperations.isInit
        Get
            'isInit determina se il register è stato preparato.
            'Prima di collegare un BindingSource a un Register è necessario inizializzare il register
            Return boIsInit
        End Get
        Protected Set(value As Boolean)
            boIsInit = value
        End Set
    End Property
    ''' <summary>
    ''' A record counts as new when no Parameters were given or their ObjectGUID is Guid.Empty. For
    ''' example, Parameters with ObjectGUID = Guid.Empty gives True, and any other GUID gives False.
    ''' </summary>
    Public Overridable ReadOnly Property isNew As Boolean Implements IDataCRUDOperations.isNew
        Get
            Dim boIsNew As Boolean = True

            If Not (Parameters Is Nothing) Then
                boIsNew = (Parameters.ObjectGUID = Guid.Empty)
            End If

            Return boIsNew
        End Get
    End Property
    Public Overridable Property isSync As Boolean Implements IDataCRUDOperations.isSync
        Get
            'isSync determina se il buffer contiene dati da salvare sul database.
            'Se False allora il bufferè vuoto o i dati che contiene sono già sincronizzati con il database
            Return boIsSync
        End Get
        Protected Set(value As Boolean)
            boIsSync = value
        End Set
    End Property
    Public Overridable Property isModi As Boolean Implements IDataCRUDOperations.isModi
        Get
            'isModi determina se il buffer contiene delle modifiche da salvare sul database.
            'Se False allora i dati del buffer sono identici a quelli sul database
            Return boIsModi
        End Get
        Protected Set(value As Boolean)
            ' Assigning isModi raises no event; code that needs the OK button refreshed must call
            ' OnIsModiChanged itself, as UpdateItem does.
            boIsModi = value
        End Set
    End Property
    Public Overridable Property isDel As Boolean Implements IDataCRUDOperations.isDel
        Get
            'isDel determina se il record è segnato come cancellato
            Return boIsDel
        End Get
        Protected Set(value As Boolean)
            boIsDel = value
        End Set
    End Property

    ''' <summary>
    ''' Once initialization succeeds, later calls skip the setup and just return True. While
    ''' OnSyncExternal keeps cancelling, every call tries again.
    ''' </summary>
    Public Overridable Function Init() As Boolean Implements IDataCRUDOperations.Init
        If Not Me.isInit Then
            AddHandler Me.eIsModiChanged, AddressOf frmPro_eIsModiChanged
            Me.isInit = Me.OnSyncExternal()
        End If
        Return Me.isInit
    End Function
    Public Overridable Function NewItem() As Boolean Implements IDataCRUDOperations.NewItem
        Dim lex As Exception = Nothing

        Try
            ' If the form is not initialized, isSync keeps its previous value; a handler that
            ' cancels eBeforeNewItem sets it False. When it is False, the Finally block reports a
            ' failure.
            If Me.isInit AndAlso Me.OnBeforeNewItem() Then
                ' The hook's result becomes the sync state: True means the buffer now holds a
                ' fresh item.
                Me.isSync = Me.OnNewItem()
            ElseIf Me.isInit Then
                Me.isSync = False
            End If
        Catch ex As Exception
            Me.isSync = False
            lex = ex
        Finally
            ' lex is Nothing unless an exception was caught, which picks the message without
            ' exception details in proErrNewItem.
            If Not Me.isSync Then proErrNewItem(lex)
        End Try

        Return Me.isSync
    End Function
    ''' <summary>
    ''' Runs OnSync only on an initialized form whose eBeforeSync was not cancelled. In every case
    ''' the result is the isSync flag, and an error is reported whenever that flag ends up False,
    ''' including on a form that is not initialized and was never synced.
    ''' </summary>
    Public Overridable Function Sync() As Boolean Implements IDataCRUDOperations.Sync
        Dim lex As Exception = Nothing

        Try
            If Me.isInit AndAlso Me.OnBeforeSync() Then Me.isSync = Me.OnSync()
        Catch ex As Exception
            Me.isSync = False
            lex = ex
        Finally
            If Not Me.isSync Then proErrSync(lex)
        End Try

        Return Me.isSync
    End Function
    Public Overridable Function UpdateItem() As Boolean Implements IDataCRUDOperations.UpdateItem
        Dim lex As Exception = Nothing

        ' Saves only an initialized form with changes and an empty result from
        ' Binder.ValidateField. A form without a Binder (no Source was set) has no fields to
        ' validate. A validation failure returns False without generating an update error.
        If (Me.isInit AndAlso Me.isModi) AndAlso (Me.Binder Is Nothing OrElse String.IsNullOrEmpty(Me.Binder.ValidateField)) Then
            Try
                If Me.OnBeforeUpdate Then
                    ' EndEdit commits the pending edit of the current item into the bound data
                    ' before OnUpdate persists it.
                    Me.Source.EndEdit()
                    ' A successful OnUpdate clears isModi; False or an exception keeps the changes
                    ' marked as unsaved.
                    Me.isModi = Not Me.OnUpdate
                End If
            Catch ex As Exception
                lex = ex
            Finally
                ' Runs even after an exception, so listeners and the OK button always match the
                ' final isModi.
                Me.OnIsModiChanged()
                ' lex is Nothing when OnBeforeUpdate cancelled or OnUpdate returned False, which
                ' selects the message without exception details.
                If Me.isModi Then proErrUpdateItem(lex)
            End Try
        End If

        ' An unmodified form returns True without saving anything, and so does a form that is not
        ' initialized, since isModi starts False.
        Return Not Me.isModi
    End Function
    ''' <summary>
    ''' CancelEdit discards only the pending edit of the current item and leaves isModi as it is. A
    ''' form closed after this still goes through the unsaved-changes prompt in frmPro_FormClosing
    ''' while isModi is True.
    ''' </summary>
    Public Overridable Function RollBack() As Boolean
        Me.Source.CancelEdit()
        Return True
    End Function

    ''' <summary>
    ''' Queues the "unsaved changes" message (code 200 with the window description) only when there
    ''' are changes. frmPro_FormClosing shows the prompt only when this returns True. Parameters
    ''' must be set, because its Description is read.
    ''' </summary>
    Protected Overridable Function proErrUnsaved() As Boolean
        If Me.isModi Then
            Return BaseApp.Current.EventMan.Generate(200, Me.Parameters.Description)
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' An empty or Nothing validation message produces no event and returns False.
    ''' </summary>
    Protected Overridable Function proERRValidation(sErrorMessage As String) As Boolean
        If Not String.IsNullOrEmpty(sErrorMessage) Then
            Return BaseApp.Current.EventMan.Generate(201, Me.Parameters.Description, sErrorMessage)
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Overloads without an exception pass Nothing, which selects the variant with no exception
    ''' details.
    ''' </summary>
    Protected Overridable Function proErrNewItem() As Boolean
        Return proErrNewItem(Nothing)
    End Function
    ''' <summary>
    ''' Without an exception it uses code 222; with one it uses code 229 and attaches the exception.
    ''' Both include the window description.
    ''' </summary>
    Protected Overridable Function proErrNewItem(ex As Exception) As Boolean
        If ex Is Nothing Then
            Return BaseApp.Current.EventMan.Generate(222, Me.Parameters.Description)
        Else
            Return BaseApp.Current.EventMan.Generate(229, ex, Me.Parameters.Description)
        End If
    End Function
    Protected Overridable Function proErrSync() As Boolean
        Return proErrSync(Nothing)
    End Function
    ''' <summary>
    ''' Same split as proErrNewItem: code 212 without an exception, 219 with one.
    ''' </summary>
    Protected Overridable Function proErrSync(ex As Exception) As Boolean
        If ex Is Nothing Then
            Return BaseApp.Current.EventMan.Generate(212, Me.Parameters.Description)
        Else
            Return BaseApp.Current.EventMan.Generate(219, ex, Me.Parameters.Description)
        End If
    End Function
    Protected Overridable Function proErrUpdateItem() As Boolean
        Return proErrUpdateItem(Nothing)
    End Function
    ''' <summary>
    ''' Concurrency failures from ADO.NET (DBConcurrencyException) and from Entity Framework
    ''' (DbUpdateConcurrencyException) get code 210. Any other exception gets 209, and a failure
    ''' without an exception gets 202.
    ''' </summary>
    Protected Overridable Function proErrUpdateItem(ex As Exception) As Boolean
        If ex Is Nothing Then
            Return BaseApp.Current.EventMan.Generate(202, Me.Parameters.Description)
        Else
            If TypeOf ex Is DBConcurrencyException OrElse TypeOf ex Is System.Data.Entity.Infrastructure.DbUpdateConcurrencyException Then
                Return BaseApp.Current.EventMan.Generate(210, ex, Me.Parameters.Description)
            Else
                Return BaseApp.Current.EventMan.Generate(209, ex, Me.Parameters.Description)
            End If
        End If
    End Function

    ''' <summary>
    ''' Shared by the form's own eIsModiChanged and the binder's event of the same name: OK is
    ''' enabled only while there are unsaved changes.
    ''' </summary>
    Private Sub frmPro_eIsModiChanged(sender As Object, e As EventArgs)
        buOk.Enabled = Me.isModi
    End Sub

    ''' <summary>
    ''' Inizializza i CRUD Operations
    ''' </summary>
    Protected Sub InitializeCRUDOperations()
        ' Assigning the backing fields instead of the Overridable properties means no derived
        ' override runs while the base constructor is still executing.
        Me.boIsInit = False
        'Resetta il buffer
        Me.boIsSync = False
        Me.boIsModi = False
        'Resetta la recuperabilitÓ del record
        Me.boIsDel = False
    End Sub
#End Region

#Region "Binder features"
    ''' <summary>
    ''' <see cref="Jallavik.Framework.UI.Data.clVerySimpleBinder">Verysimple binder</see> per la form.
    ''' </summary>
    ''' <value>The binder used by the form for databinding.</value>
    ''' <returns><see cref="Jallavik.Framework.UI.Data.clVerySimpleBinder">Verysimple binder</see> per la form.</returns>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Property Binder As Data.clVerySimpleBinder Implements IVerySimpleBinderSource.Binder
        Get
            ' Nothing until proBindControls creates it. UpdateItem treats a missing binder as
            ' having nothing to validate.
            Return cBinder
        End Get
        Protected Set(value As Data.clVerySimpleBinder)
            cBinder = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the hint text displayed in the console panel.
    ''' </summary>
    ''' <value>text or prompt that should be visible in the console panel.</value>
    ''' <returns>the text displayed in the console panel.  default to an empty string.</returns>
    <Browsable(False), Localizable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overridable Property HintText() As String
        Get
            ' A form without txtHint reads an empty string, and assignments to it are ignored.
            If Me.txtHint IsNot Nothing Then Return Me.txtHint.Text
            Return String.Empty
        End Get
        Protected Set(value As String)
            If Me.txtHint IsNot Nothing Then Me.txtHint.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Creates the binder only once and only when a Source exists; Source is Nothing in design
    ''' mode, so no binder is made there. A second call does nothing, so the handlers are never
    ''' attached twice.
    ''' </summary>
    Protected Overridable Sub proBindControls()
        If Me.Binder Is Nothing AndAlso Me.Source IsNot Nothing Then
            Me.Binder = New Data.clVerySimpleBinder(Me, Me.Source)
            ' Validation results from the binder come back as field tooltips and error icons, or
            ' as a form-level message, through binder_eValidationCompleted.
            AddHandler Me.Binder.eValidationCompleted, AddressOf binder_eValidationCompleted
            AddHandler Me.Binder.eIsModiChanged, AddressOf frmPro_eIsModiChanged
        End If
    End Sub

    ''' <summary>
    ''' Skipped in design mode. The default font is fixed before the theme is applied, so the theme
    ''' has the last word on styling.
    ''' </summary>
    Protected Overridable Sub proInitControls()
        If Not BaseApp.DesignMode Then
            'Cerco tutti i controlli Ambient properties e aggiorno la FONT
            BaseApp.FixDefaultFont(Me.Controls)

            If BaseApp.Current.ThemeMan IsNot Nothing Then BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
        End If
    End Sub

    Protected Overridable Sub proUpdateTitle()
        'aggiorna i controlli alimentati direttamente dal register che rappresentano la visione
        'dell'utente sul'id del record specifico.
        'Questi controlli sono le didascalie delle form e i titoli dei report.
        'N.B. l'aggiornamento delle didascalie deve essere limitato ai casi in cui Ŕ strettamente
        'necessario al fine di ridurre il carico di lavoro a run time

        If Not BaseApp.DesignMode Then
            ' Requires Parameters to be set before the form loads, because its Description becomes
            ' the window caption.
            Me.Text = Me.Parameters.Description
            If TypeOf Me Is IAppWinStyle Then
                ' Only the first ucHeaderPanel found gets the caption, then the method returns.
                ' The base TitleControls yields just panTitolo.
                For Each ctlTitle In DirectCast(Me, IAppWinStyle).TitleControls
                    If TypeOf ctlTitle Is ucHeaderPanel AndAlso DirectCast(ctlTitle, ucHeaderPanel) IsNot Nothing Then
                        DirectCast(ctlTitle, ucHeaderPanel).CaptionText = Me.Text
                        Return
                    End If
                Next
            End If
        End If
    End Sub
#End Region

#Region "Errorslib"
    ''' <summary>
    ''' The caption is refreshed on every Load from the current Parameters.
    ''' </summary>
    Private Sub frmPro_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.proUpdateTitle()
    End Sub
    ''' <summary>
    ''' With unsaved changes, the prompt from proErrUnsaved decides. YES saves under a wait cursor
    ''' and closes only if the save worked, otherwise it shows the save error and stays open. NO
    ''' closes and drops the changes. CANCEL stays open. Any other answer leaves e.Cancel as it was.
    ''' </summary>
    Private Sub frmPro_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Me.isModi AndAlso Me.proErrUnsaved Then
            Dim eRes As enMsgBoxResult = BaseApp.Current.EventMan.Display()
            Select Case eRes
                Case enMsgBoxResult.YES
                    Dim b As Boolean = False

                    Using Cursor As New clWaitCursor
                        b = Me.UpdateItem
                    End Using

                    If b Then
                        e.Cancel = False
                    Else
                        BaseApp.Current.EventMan.Display()
                        e.Cancel = True
                    End If
                Case enMsgBoxResult.NO
                    e.Cancel = False
                Case enMsgBoxResult.CANCEL
                    e.Cancel = True
            End Select
        End If
    End Sub

    ''' <summary>
    ''' A Nothing sender means a form-level result, which is reported through EventMan. Otherwise
    ''' the sender is the field's control. A non-empty message such as "required" puts a warning
    ''' tooltip and a steady error icon on it, and an empty message clears both.
    ''' </summary>
    Private Sub binder_eValidationCompleted(ByVal sender As Object, ByVal e As EventArgs(Of String))
        If sender Is Nothing Then
            proERRValidation(e.Value)
            Exit Sub
        End If

        If Not String.IsNullOrEmpty(e.Value) Then
            tipError.IsBalloon = False
            tipError.ToolTipIcon = ToolTipIcon.Warning
            tipError.ToolTipTitle = BaseApp.GetString("Valore errato")
            tipError.ShowAlways = True
            ' The tooltip and the error icon carry the same text, so hovering the control or the
            ' icon shows the reason.
            tipError.SetToolTip(DirectCast(sender, Control), e.Value)
            errProv.BlinkStyle = ErrorBlinkStyle.NeverBlink
            errProv.SetIconAlignment(DirectCast(sender, Control), ErrorIconAlignment.MiddleLeft)
            errProv.SetError(DirectCast(sender, Control), e.Value)
        Else
            tipError.SetToolTip(DirectCast(sender, Control), String.Empty)
            errProv.SetError(DirectCast(sender, Control), String.Empty)
        End If
    End Sub
#End Region

#Region "Generated Code"
    ''' <summary>
    ''' Order matters: fields and flags are reset first, then InitializeComponent creates the
    ''' buttons and providers that the following lines use.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        '***INIZIALIZZAZIONE VARIABILI***
        Me.cBinder = Nothing
        Me.cParameters = Nothing

        Me.InitializeCRUDOperations()

        '***INIZIALIZZAZIONE DEL FORM***
        InitializeComponent()

        ' In design mode the captions, help file, BindingSource and command wiring are all
        ' skipped, so Source stays Nothing there.
        If Not BaseApp.DesignMode Then
            'Aggiorna tutti i componenti standard di sistema
            Me.buCancel.Text = BaseApp.GetString("&Annulla")
            Me.buHelp.Text = BaseApp.GetString("&Guida")

            Me.hlpProv.HelpNamespace = BaseApp.HelpFile

            ' The BindingSource is created here and only read back through Source, which
            ' proBindControls and UpdateItem rely on.
            Me.bsSource = New BindingSource
            Me.InitializeCommands()
        End If

    End Sub

    Public ReadOnly Property TitleControls As Control() Implements IAppWinStyle.TitleControls
        Get
            ' proUpdateTitle searches these controls for the header panel that receives the
            ' caption.
            Return New Control() {Me.panTitolo}
        End Get
    End Property
#End Region

#Region "Form manager informations"
    ''' <summary>
    ''' Overridable so a derived window can bind a different BindingSource; the base returns the one
    ''' created in the constructor.
    ''' </summary>
    Public Overridable ReadOnly Property Source As System.Windows.Forms.BindingSource Implements IVerySimpleBinderSource.Source
        Get
            Return Me.bsSource
        End Get
    End Property

    ''' <summary>
    ''' Assigned by code in the same assembly or by derived forms. Its Description feeds the caption
    ''' and every error message, and its ObjectGUID decides isNew.
    ''' </summary>
    Public Overridable Property Parameters As OpenProFormEventArgs Implements IFormManagerSupport(Of OpenProFormEventArgs).Parameters
        Get
            Return Me.cParameters
        End Get
        Protected Friend Set(value As OpenProFormEventArgs)
            Me.cParameters = value
        End Set
    End Property

    ''' <summary>
    ''' The base form accepts no activation with new parameters and returns False; derived windows
    ''' override this to reuse an open instance.
    ''' </summary>
    Public Overridable Function ActivateWithParameters(args As OpenProFormEventArgs) As Boolean Implements IFormManagerSupport(Of OpenProFormEventArgs).ActivateWithParameters
        Return False
    End Function
#End Region

#Region "Fields of frmPro"
    ''' <summary>
    ''' Backing fields for the properties above. The flags are reset by InitializeCRUDOperations,
    ''' and the two references start as Nothing in the constructor.
    ''' </summary>
    Private bsSource As BindingSource
    Private boIsInit As Boolean   'inizialized
    Private boIsSync As Boolean   '(caso particolare per separare le FUNZIONI di sync da quelle di update)
    Private boIsModi As Boolean   'flag that specify if dataset contains changed data that must be saved for persist the data.
    Private boIsDel As Boolean   'if true you must delete the register instead save them.
    Private cBinder As Data.clVerySimpleBinder
    Private cParameters As OpenProFormEventArgs
#End Region

End Class
End Namespace
