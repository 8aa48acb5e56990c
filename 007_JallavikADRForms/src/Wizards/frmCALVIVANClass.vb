' Wizard form that creates a Doc of type "CALVIVAN", lets the user classify it with the basic
' uClass control or, on tab P4, the advanced uClassAva control, mirrors the choices into the uInfo
' summary and saves the result through an Entity Framework context. The constructor resets the
' CRUD flags, builds the controls and wires the command buttons. Init must succeed before NewItem
' or Sync will create or load Current, fill both grids and create the binder. Each save button
' attaches a one-shot eBeforeUpdate handler that adds the child rows, and UpdateItem then calls
' SaveChanges. Context, Current, Parameters and AdvancedMode are the state all these steps share.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.Data
Imports Jallavik.Framework.Data.Entities
Imports Jallavik.Framework.App.Enums
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.EasyRender
Imports Jallavik.Framework.UI.FormManager.Enums
Imports Jallavik.Framework.UI.FormManager.Events
Imports Jallavik.Framework.UI.FormManager.Interfaces
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.Data
Imports Jallavik.Framework.UI.Enums
Imports Jallavik.Framework.Core.Log
Imports Jallavik.ADR.Core.UI
Imports Jallavik.ADR.Core.UI.Enums
Imports Jallavik.ADR.Entities.Main
Imports Jallavik.ADR.Reports
Imports Jallavik.ADR.Datasets
Imports Jallavik.ADR.Core
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure

Namespace Wizards
''' <summary>
''' Every custom event in this class keeps its handler chain in the inherited Events list under a
''' string key. The key used by AddHandler, RemoveHandler, RaiseEvent and the matching On… method
''' must be spelled the same, or subscribers are silently never called.
''' </summary>
<Jallavik.Framework.App.CALVIVANWindow("docScheda.Wizard.CALVIVAN.pro", False)> _
Public Class frmCALVIVANClass
    Inherits Form
    Implements Framework.UI.Menu.ISupportContextMenuClick
    Implements IDataCRUDEvents
    Implements IDataCRUDEvents(Of Doc)
    Implements IDataCRUDOperations
    Implements IDataCRUDProperties(Of Doc, adrman)
    Implements Framework.App.IAppWinStyle
    Implements IVerySimpleBinderSource
    Implements IFormManagerSupport(Of OpenProFormEventArgs)

#Region " UI Commands "
    'Shared function
    Protected Function OnExecuteUICommand(ByVal sender As Object, ByVal sName As String, ByVal objValue As Object) As Boolean Implements ISupportContextMenuClick.OnExecuteUICommand
        ' Returns False when nobody subscribes to ExecuteUICommand. Otherwise it returns True
        ' unless a handler sets Cancel. For example, a failed save in
        ' frmCALVIVANClass_ExecuteUICommand sets Cancel, so this returns False.
        Dim booHandled As Boolean = False
        Dim e As ExecuteUICommandCancelEventArgs

        If Not (Me.Events("ExecuteUICommand") Is Nothing) Then
            'Create event arguments
            e = New ExecuteUICommandCancelEventArgs(sName, objValue)
            'Raise event
            RaiseEvent ExecuteUICommand(sender, e)
            ' Handlers report failure through Cancel on the shared arguments, so the last value
            ' written by any handler in the chain decides the result.
            booHandled = Not (e.Cancel)
        End If

        Return booHandled
    End Function

    'EVENT: ExecuteUICommand
    Public Custom Event ExecuteUICommand As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) Implements ISupportContextMenuClick.ExecuteUICommand
        AddHandler(ByVal value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            ' The first subscriber is stored through EventHandlerList.AddHandler. Later ones are
            ' merged with Delegate.Combine under the same key, so one multicast delegate holds
            ' every handler in subscription order.
            Dim current As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If current Is Nothing Then
                Me.Events.AddHandler("ExecuteUICommand", value)
            Else
                Me.Events("ExecuteUICommand") = CType(System.Delegate.Combine(current, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            ' Delegate.Remove returns Nothing once the last handler is gone, and that Nothing is
            ' stored under the key. Because of that, the "Is Nothing" checks in the On… methods
            ' then treat the event as having no subscribers.
            Dim current As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If current Is Nothing Then
                Me.Events.RemoveHandler("ExecuteUICommand", value)
            Else
                Me.Events("ExecuteUICommand") = CType(System.Delegate.Remove(current, value), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs)
            ' The chain is read at raise time and all handlers receive the same argument object,
            ' so a handler later in the chain can see, or overwrite, Managed and Cancel set by an
            ' earlier one.
            Dim handler As ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs) = CType(Me.Events("ExecuteUICommand"), ExecuteUICommandCancelEventHandler(Of ExecuteUICommandCancelEventArgs))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    'Raised by the form
    Private Sub frmCALVIVANClass_ExecuteUICommand(ByVal sender As Object, ByVal e As ExecuteUICommandCancelEventArgs)
        ' Managed lets several subscribers share one command. This handler claims it up front and
        ' gives it back, by resetting Managed to False, only for senders it does not recognise.
        If Not e.Managed Then
            Dim booHandled As Boolean = True
            'Process commands sended by toolstrip buttons
            'Process commands sended by controls
            e.Managed = True

            ' Dispatch is by sender identity, not by the command name passed in from cmd_Click, so
            ' renaming a button does not affect which branch runs.
            If sender Is Me.buNewDocRifiuto Then 'Scheda completa
                ' UpdateItem raises eBeforeUpdate through OnBeforeUpdate. Attaching only this
                ' handler for this one save ensures that just the DocScheda variant adds child
                ' rows, and not the DocRicerca variant as well.
                AddHandler Me.eBeforeUpdate, New System.EventHandler(Of System.ComponentModel.CancelEventArgs)(AddressOf Me.frmCALVIVANClass_eBeforeUpdate_DocScheda)
                booHandled = Me.UpdateItem()

                ' Saved, the wizard closes; after a failed save it stays open, so the user can
                ' correct the data and see the errors.
                Me.DialogResult = If(booHandled, Windows.Forms.DialogResult.OK, Windows.Forms.DialogResult.None)
                ' RemoveHandler with a freshly built delegate still detaches the one added above,
                ' because delegates compare equal when their target and method match. It runs
                ' whether the save succeeded or not.
                RemoveHandler Me.eBeforeUpdate, New System.EventHandler(Of System.ComponentModel.CancelEventArgs)(AddressOf Me.frmCALVIVANClass_eBeforeUpdate_DocScheda)
            ElseIf sender Is Me.buNewDocRicerca Then 'Scheda con classificazione homemade
                ' This variant retypes Current to "CLA" and adds only a DocRicerca row. The same
                ' attach, save and detach sequence as the DocScheda branch applies.
                AddHandler Me.eBeforeUpdate, New System.EventHandler(Of System.ComponentModel.CancelEventArgs)(AddressOf Me.frmCALVIVANClass_eBeforeUpdate_DocRicerca)
                booHandled = Me.UpdateItem()

                Me.DialogResult = If(booHandled, Windows.Forms.DialogResult.OK, Windows.Forms.DialogResult.None)
                RemoveHandler Me.eBeforeUpdate, New System.EventHandler(Of System.ComponentModel.CancelEventArgs)(AddressOf Me.frmCALVIVANClass_eBeforeUpdate_DocRicerca)
            ElseIf sender Is Me.buCancel Then
                ' RollBack reverts the binding source and the tracked entities. Setting
                ' DialogResult to Cancel then closes the modal wizard.
                booHandled = RollBack()

                If booHandled Then
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                End If
            ElseIf sender Is Me.buHelp Then 'HELP
                'Call HTML help
                Windows.Forms.Help.ShowHelp(Me, Me.hlpProv.HelpNamespace, Me.hlpProv.GetHelpKeyword(Me))
            Else
                'Not managed here: this could be managed by the user
                e.Managed = False
            End If

            ' EventMan.Display shows the errors queued by the proErr… methods during the failed
            ' operation. Setting Cancel makes OnExecuteUICommand return False to its caller.
            If Not (booHandled) Then
                'Display errors (if any)
                BaseApp.Current.EventMan.Display()
                e.Cancel = True
            Else
                e.Cancel = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Mirrors InitializeCommands so each handler attached there is detached when the form closes.
    ''' It also removes itself, so it runs only once.
    ''' </summary>
    Private Sub frmCALVIVANClass_FormClosed_Commands(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        'Disconnect all command handlers from commands (on closing)
        RemoveHandler Me.ExecuteUICommand, AddressOf Me.frmCALVIVANClass_ExecuteUICommand

        RemoveHandler Me.buNewDocRifiuto.Click, AddressOf Me.cmd_Click
        RemoveHandler Me.buNewDocRicerca.Click, AddressOf Me.cmd_Click
        RemoveHandler Me.buCancel.Click, AddressOf Me.cmd_Click
        RemoveHandler Me.buHelp.Click, AddressOf Me.cmd_Click

        RemoveHandler Me.FormClosed, AddressOf Me.frmCALVIVANClass_FormClosed_Commands
    End Sub
    ''' <summary>
    ''' The sender must be a Control: its Name and Tag become the command name and value. Any other
    ''' sender type makes CType throw.
    ''' </summary>
    Private Sub cmd_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ctlSender As Windows.Forms.Control = CType(sender, Windows.Forms.Control)

        'Raise event
        OnExecuteUICommand(sender, ctlSender.Name, ctlSender.Tag)
    End Sub
    ''' <summary>
    ''' proInitControls calls this only outside design mode. If any wiring step throws, the Catch
    ''' detaches everything again, so the form is left with either all command handlers or none.
    ''' </summary>
    Protected Overridable Sub InitializeCommands()
        'This initialize the common commands
        'Call this method to abilitate the managing command
        'User to override this event
        '1. Connect to event handler
        Try
            'Connect form UC event handler to it's own event
            AddHandler Me.ExecuteUICommand, AddressOf Me.frmCALVIVANClass_ExecuteUICommand
            ' Mono closes a dialog before its button's Click runs: the wizard closes once the document is saved.
            Me.buNewDocRifiuto.DialogResult = DialogResult.None
            Me.buNewDocRicerca.DialogResult = DialogResult.None

            'Connect all command handlers for each command
            AddHandler Me.buNewDocRifiuto.Click, AddressOf Me.cmd_Click
            AddHandler Me.buNewDocRicerca.Click, AddressOf Me.cmd_Click
            AddHandler Me.buCancel.Click, AddressOf Me.cmd_Click
            AddHandler Me.buHelp.Click, AddressOf Me.cmd_Click

            ' The close handler is attached last, so the Catch below never leaves it connected
            ' when an earlier step failed.
            AddHandler Me.FormClosed, AddressOf Me.frmCALVIVANClass_FormClosed_Commands
        Catch ex As Exception
            'Disconnect commands handlers
            RemoveHandler Me.ExecuteUICommand, AddressOf Me.frmCALVIVANClass_ExecuteUICommand

            RemoveHandler Me.buNewDocRifiuto.Click, AddressOf Me.cmd_Click
            RemoveHandler Me.buNewDocRicerca.Click, AddressOf Me.cmd_Click
            RemoveHandler Me.buCancel.Click, AddressOf Me.cmd_Click
            RemoveHandler Me.buHelp.Click, AddressOf Me.cmd_Click

            RemoveHandler Me.FormClosed, AddressOf Me.frmCALVIVANClass_FormClosed_Commands

            ' The failure is only logged. The form still opens, but its buttons raise no commands.
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub
#End Region

#Region " Interfaccia IDataCRUDEvents "

    'EVENT: OnSyncExternal
    Protected Overridable Function OnSyncExternal() As Boolean Implements Framework.Data.IDataCRUDEvents.OnSyncExternal
        ' The Handles clause on frmCALVIVANClass_eSyncExternal subscribes to this event, so it is
        ' raised in practice. That handler never sets Cancel, so the result is True unless another
        ' subscriber cancels. An exception thrown by uClass.Init propagates out of Init, which has
        ' no Try.
        Dim booResult As Boolean

        If (Me.Events("eSyncExternal") IsNot Nothing) Then
            Dim e As New ComponentModel.CancelEventArgs

            'Raise event
            RaiseEvent eSyncExternal(Me, e)
            booResult = Not (e.Cancel)
        Else
            booResult = True
        End If

        Return booResult
    End Function
    'Raise
    Public Custom Event eSyncExternal As EventHandler(Of System.ComponentModel.CancelEventArgs) Implements Framework.Data.IDataCRUDEvents.eSyncExternal
        AddHandler(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
            Dim current As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eSyncExternal"), EventHandler(Of System.ComponentModel.CancelEventArgs))
            If current Is Nothing Then
                Me.Events.AddHandler("eSyncExternal", value)
            Else
                Me.Events("eSyncExternal") = CType(System.Delegate.Combine(current, value), EventHandler(Of System.ComponentModel.CancelEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
            Dim current As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eSyncExternal"), EventHandler(Of System.ComponentModel.CancelEventArgs))
            If current Is Nothing Then
                Me.Events.RemoveHandler("eSyncExternal", value)
            Else
                Me.Events("eSyncExternal") = CType(System.Delegate.Remove(current, value), EventHandler(Of System.ComponentModel.CancelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
            Dim handler As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eSyncExternal"), EventHandler(Of System.ComponentModel.CancelEventArgs))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    'EVENT: OnBeforeNewItem
    Protected Overridable Function OnBeforeNewItem() As Boolean Implements Framework.Data.IDataCRUDEvents.OnBeforeNewItem
        ' No handler in this file subscribes, so the result is True unless outside code cancels. A
        ' False result stops NewItem before OnNewItem creates the record.
        Dim booResult As Boolean

        If Not (Me.Events("eBeforeNewItem") Is Nothing) Then
            Dim e As New ComponentModel.CancelEventArgs

            'Raise event
            RaiseEvent eBeforeNewItem(Me, e)
            booResult = Not (e.Cancel)
        Else
            booResult = True
        End If

        Return booResult
    End Function
    'Raise
    Public Custom Event eBeforeNewItem As EventHandler(Of System.ComponentModel.CancelEventArgs) Implements Framework.Data.IDataCRUDEvents.eBeforeNewItem
        AddHandler(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
            Dim current As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eBeforeNewItem"), EventHandler(Of System.ComponentModel.CancelEventArgs))
            If current Is Nothing Then
                Me.Events.AddHandler("eBeforeNewItem", value)
            Else
                Me.Events("eBeforeNewItem") = CType(System.Delegate.Combine(current, value), EventHandler(Of System.ComponentModel.CancelEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
            Dim current As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eBeforeNewItem"), EventHandler(Of System.ComponentModel.CancelEventArgs))
            If current Is Nothing Then
                Me.Events.RemoveHandler("eBeforeNewItem", value)
            Else
                Me.Events("eBeforeNewItem") = CType(System.Delegate.Remove(current, value), EventHandler(Of System.ComponentModel.CancelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
            Dim handler As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eBeforeNewItem"), EventHandler(Of System.ComponentModel.CancelEventArgs))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    'EVENT: OnBeforeSync()
    Protected Overridable Function OnBeforeSync() As Boolean Implements Framework.Data.IDataCRUDEvents.OnBeforeSync
        ' As with eBeforeNewItem, a cancel here stops Sync before OnSync looks up the record, and
        ' Sync then reports the failure through proErrSync.
        Dim booResult As Boolean

        If Not (Me.Events("eBeforeSync") Is Nothing) Then
            Dim e As New System.ComponentModel.CancelEventArgs

            'Raise event
            RaiseEvent eBeforeSync(Me, e)
            booResult = Not (e.Cancel)
        Else
            booResult = True
        End If

        Return booResult
    End Function
    'Raise
    Public Custom Event eBeforeSync As EventHandler(Of System.ComponentModel.CancelEventArgs) Implements Framework.Data.IDataCRUDEvents.eBeforeSync
        AddHandler(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
            Dim current As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eBeforeSync"), EventHandler(Of System.ComponentModel.CancelEventArgs))
            If current Is Nothing Then
                Me.Events.AddHandler("eBeforeSync", value)
            Else
                Me.Events("eBeforeSync") = CType(System.Delegate.Combine(current, value), EventHandler(Of System.ComponentModel.CancelEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
            Dim current As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eBeforeSync"), EventHandler(Of System.ComponentModel.CancelEventArgs))
            If current Is Nothing Then
                Me.Events.RemoveHandler("eBeforeSync", value)
            Else
                Me.Events("eBeforeSync") = CType(System.Delegate.Remove(current, value), EventHandler(Of System.ComponentModel.CancelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
            Dim handler As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eBeforeSync"), EventHandler(Of System.ComponentModel.CancelEventArgs))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    'EVENT: OnBeforeUpdate
    Protected Overridable Function OnBeforeUpdate() As Boolean Implements Framework.Data.IDataCRUDEvents.OnBeforeUpdate
        Dim booResult As Boolean

        ' The only subscribers shown are the per-button handlers attached around UpdateItem. They
        ' cancel when the classification control returns no record, and that skips both EndEdit
        ' and SaveChanges.
        If Not (Me.Events("eBeforeUpdate") Is Nothing) Then
            Dim e As New System.ComponentModel.CancelEventArgs

            RaiseEvent eBeforeUpdate(Me, e)
            booResult = Not (e.Cancel)
        Else
            booResult = True
        End If

        Return booResult
    End Function
    'Raise
    Public Custom Event eBeforeUpdate As EventHandler(Of System.ComponentModel.CancelEventArgs) Implements Framework.Data.IDataCRUDEvents.eBeforeUpdate
        AddHandler(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
            Dim current As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eBeforeUpdate"), EventHandler(Of System.ComponentModel.CancelEventArgs))
            If current Is Nothing Then
                Me.Events.AddHandler("eBeforeUpdate", value)
            Else
                Me.Events("eBeforeUpdate") = CType(System.Delegate.Combine(current, value), EventHandler(Of System.ComponentModel.CancelEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of System.ComponentModel.CancelEventArgs))
            Dim current As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eBeforeUpdate"), EventHandler(Of System.ComponentModel.CancelEventArgs))
            If current Is Nothing Then
                Me.Events.RemoveHandler("eBeforeUpdate", value)
            Else
                Me.Events("eBeforeUpdate") = CType(System.Delegate.Remove(current, value), EventHandler(Of System.ComponentModel.CancelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
            Dim handler As EventHandler(Of System.ComponentModel.CancelEventArgs) = CType(Me.Events("eBeforeUpdate"), EventHandler(Of System.ComponentModel.CancelEventArgs))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    'OnIsModiChanged
    Protected Overridable Sub OnIsModiChanged() Implements Framework.Data.IDataCRUDEvents.OnIsModiChanged

        ' The event has no cancel and no payload. UpdateItem raises it in its Finally block after
        ' every save attempt, whether the save succeeded or failed.
        If Not (Me.Events("eIsModiChanged") Is Nothing) Then
            RaiseEvent eIsModiChanged(Me, System.EventArgs.Empty)
        End If
    End Sub
    'Raise
    Public Custom Event eIsModiChanged As EventHandler(Of System.EventArgs) Implements Framework.Data.IDataCRUDEvents.eIsModiChanged
        AddHandler(ByVal value As EventHandler(Of System.EventArgs))
            Dim current As EventHandler(Of System.EventArgs) = CType(Me.Events("eIsModiChanged"), EventHandler(Of System.EventArgs))
            If current Is Nothing Then
                Me.Events.AddHandler("eIsModiChanged", value)
            Else
                Me.Events("eIsModiChanged") = CType(System.Delegate.Combine(current, value), EventHandler(Of System.EventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of System.EventArgs))
            Dim current As EventHandler(Of System.EventArgs) = CType(Me.Events("eIsModiChanged"), EventHandler(Of System.EventArgs))
            If current Is Nothing Then
                Me.Events.RemoveHandler("eIsModiChanged", value)
            Else
                Me.Events("eIsModiChanged") = CType(System.Delegate.Remove(current, value), EventHandler(Of System.EventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim handler As EventHandler(Of System.EventArgs) = CType(Me.Events("eIsModiChanged"), EventHandler(Of System.EventArgs))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
#End Region

#Region " Interfaccia IDataCRUDEvents(Of Doc) "
    'EVENT: OnAfterNewItem
    Protected Overridable Function OnAfterNewItem(ByVal item As Doc) As Boolean Implements IDataCRUDEvents(Of Doc).OnAfterNewItem
        'Launch the new item event
        Dim booResult As Boolean

        ' The Handles clause wires frmCALVIVANClass_eAfterNewItem, which fills the grids and never
        ' cancels. NewItem stores the returned value in isSync, so a cancel from another
        ' subscriber counts as a failed NewItem.
        If Not (Me.Events("eAfterNewItem") Is Nothing) Then
            Dim e As New CancelEventArgs(Of Doc)(item)

            'Raise event
            RaiseEvent eAfterNewItem(Me, e)
            booResult = Not (e.Cancel)
        Else
            booResult = True
        End If

        Return booResult
    End Function
    'Raise
    Public Custom Event eAfterNewItem As EventHandler(Of CancelEventArgs(Of Doc)) Implements IDataCRUDEvents(Of Doc).eAfterNewItem
        AddHandler(ByVal value As EventHandler(Of CancelEventArgs(Of Doc)))
            Dim current As EventHandler(Of CancelEventArgs(Of Doc)) = CType(Me.Events("eAfterNewItem"), EventHandler(Of CancelEventArgs(Of Doc)))
            If current Is Nothing Then
                Me.Events.AddHandler("eAfterNewItem", value)
            Else
                Me.Events("eAfterNewItem") = CType(System.Delegate.Combine(current, value), EventHandler(Of CancelEventArgs(Of Doc)))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of CancelEventArgs(Of Doc)))
            Dim current As EventHandler(Of CancelEventArgs(Of Doc)) = CType(Me.Events("eAfterNewItem"), EventHandler(Of CancelEventArgs(Of Doc)))
            If current Is Nothing Then
                Me.Events.RemoveHandler("eAfterNewItem", value)
            Else
                Me.Events("eAfterNewItem") = CType(System.Delegate.Remove(current, value), EventHandler(Of CancelEventArgs(Of Doc)))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As CancelEventArgs(Of Doc))
            Dim handler As EventHandler(Of CancelEventArgs(Of Doc)) = CType(Me.Events("eAfterNewItem"), EventHandler(Of CancelEventArgs(Of Doc)))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    'EVENT: OnAfterSync()
    Protected Overridable Function OnAfterSync(ByVal item As Doc) As Boolean Implements IDataCRUDEvents(Of Doc).OnAfterSync
        Dim booResult As Boolean

        ' Same contract as OnAfterNewItem: Sync copies this result into isSync, which decides
        ' between error reporting and binding the controls.
        If Not (Me.Events("eAfterSync") Is Nothing) Then
            Dim e As New CancelEventArgs(Of Doc)(item)

            'Raise event
            RaiseEvent eAfterSync(Me, e)
            booResult = Not (e.Cancel)
        Else
            booResult = True
        End If

        Return booResult
    End Function
    'Raise
    Public Custom Event eAfterSync As EventHandler(Of CancelEventArgs(Of Doc)) Implements IDataCRUDEvents(Of Doc).eAfterSync
        AddHandler(ByVal value As EventHandler(Of CancelEventArgs(Of Doc)))
            Dim current As EventHandler(Of CancelEventArgs(Of Doc)) = CType(Me.Events("eAfterSync"), EventHandler(Of CancelEventArgs(Of Doc)))
            If current Is Nothing Then
                Me.Events.AddHandler("eAfterSync", value)
            Else
                Me.Events("eAfterSync") = CType(System.Delegate.Combine(current, value), EventHandler(Of CancelEventArgs(Of Doc)))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of CancelEventArgs(Of Doc)))
            Dim current As EventHandler(Of CancelEventArgs(Of Doc)) = CType(Me.Events("eAfterSync"), EventHandler(Of CancelEventArgs(Of Doc)))
            If current Is Nothing Then
                Me.Events.RemoveHandler("eAfterSync", value)
            Else
                Me.Events("eAfterSync") = CType(System.Delegate.Remove(current, value), EventHandler(Of CancelEventArgs(Of Doc)))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As CancelEventArgs(Of Doc))
            Dim handler As EventHandler(Of CancelEventArgs(Of Doc)) = CType(Me.Events("eAfterSync"), EventHandler(Of CancelEventArgs(Of Doc)))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    'EVENT: OnAfterUpdate
    Protected Overridable Function OnAfterUpdate(ByVal item As Doc) As Boolean Implements IDataCRUDEvents(Of Doc).OnAfterUpdate
        Dim booResult As Boolean

        ' UpdateItem stores Not of this result in isModi. A cancelling subscriber therefore makes
        ' the save count as failed even though SaveChanges has already run.
        If Not (Me.Events("eAfterUpdate") Is Nothing) Then
            Dim e As New CancelEventArgs(Of Doc)(item)

            'Raise event
            RaiseEvent eAfterUpdate(Me, e)
            booResult = Not (e.Cancel)
        Else
            booResult = True
        End If

        Return booResult
    End Function
    'Raise
    Public Custom Event eAfterUpdate As EventHandler(Of CancelEventArgs(Of Doc)) Implements IDataCRUDEvents(Of Doc).eAfterUpdate
        AddHandler(ByVal value As EventHandler(Of CancelEventArgs(Of Doc)))
            Dim current As EventHandler(Of CancelEventArgs(Of Doc)) = CType(Me.Events("eAfterUpdate"), EventHandler(Of CancelEventArgs(Of Doc)))
            If current Is Nothing Then
                Me.Events.AddHandler("eAfterUpdate", value)
            Else
                Me.Events("eAfterUpdate") = CType(System.Delegate.Combine(current, value), EventHandler(Of CancelEventArgs(Of Doc)))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of CancelEventArgs(Of Doc)))
            Dim current As EventHandler(Of CancelEventArgs(Of Doc)) = CType(Me.Events("eAfterUpdate"), EventHandler(Of CancelEventArgs(Of Doc)))
            If current Is Nothing Then
                Me.Events.RemoveHandler("eAfterUpdate", value)
            Else
                Me.Events("eAfterUpdate") = CType(System.Delegate.Remove(current, value), EventHandler(Of CancelEventArgs(Of Doc)))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As CancelEventArgs(Of Doc))
            Dim handler As EventHandler(Of CancelEventArgs(Of Doc)) = CType(Me.Events("eAfterUpdate"), EventHandler(Of CancelEventArgs(Of Doc)))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
#End Region

#Region " Implementazione IDataCRUDOperations "
    'New
    Protected Overridable Function OnNewItem() As Boolean Implements IDataCRUDEvents.OnNewItem
        ' id stays Guid.Empty unless Parameters carries an Azienda entry, which is looked up by
        ' the enum member's name. In that case the new Doc starts with that company already set.
        Dim id As Guid = Guid.Empty

        ' Assigning Current also sets bsSource.DataSource, so the binding source must already
        ' exist. proInitControls creates it outside design mode.
        Me.Current = New Doc
        Me.Current.GUID = Guid.NewGuid

        If Me.Parameters.Parameters.TryGetValue(enDefaultParameters.Azienda.ToString(), id) Then
            Me.Current.GUIDP_Azienda = id
        End If

        ' CI is computed only after Tipo is set. The DocRicerca save path changes Tipo to "CLA"
        ' and recomputes CI in the same order.
        Me.Current.Tipo = "CALVIVAN"
        Me.Current.dtDoc = Now
        Me.Current.CI = Me.Context.GetDefaultCI(Me.Current)
        ' The Doc enters the context in the Added state. SaveChanges inserts it, while RollBack
        ' detaches it without touching the database.
        Me.Context.Doc.Add(Me.Current)

        Return True
    End Function

    'Sync
    Protected Overridable Function OnSync() As Boolean Implements IDataCRUDEvents.OnSync
        ' The cast requires Parameters to be an OpenDocFormEventArgs; any other type throws, and
        ' Sync catches it. Find returns Nothing for an unknown GUID, which makes the result False.
        Dim booResult As Boolean = False
        'Lookup the current item
        Me.Current = Me.Context.Doc.Find(CType(Me.Parameters, OpenDocFormEventArgs).ObjectGUID)

        If Not (Me.Current Is Nothing) Then
            booResult = True
        End If

        Return booResult
    End Function

    'Update
    Protected Overridable Function OnUpdate() As Boolean Implements IDataCRUDEvents.OnUpdate
        ' SaveChanges writes every pending change in the context, including the DocScheda and
        ' DocRicerca rows added by eBeforeUpdate, not only Current. Its exceptions, such as
        ' DbUpdateConcurrencyException, propagate to UpdateItem's Catch.
        Dim booResult As Boolean = False

        If Not (Me.Current Is Nothing) Then
            Me.Context.SaveChanges()
            booResult = True
        End If

        Return booResult
    End Function
#End Region

#Region " Implementazione IDataCRUDProperties(Of Doc) "
    'CRUD state flags
    Private boIsInit As Boolean
    ''' <summary>
    ''' These flags back the CRUD state properties. InitializeCRUDOperations clears all of them, and
    ''' only boIsModi is combined with the context's change tracker.
    ''' </summary>
    Private boIsSync As Boolean
    Private boIsModi As Boolean
    Private boIsDel As Boolean

    'Properties
    Public Overridable Property isInit() As Boolean Implements IDataCRUDOperations.isInit
        'The form-entities is initialized when the user call the init() method
        Get
            Return Me.boIsInit
        End Get
        Protected Set(ByVal value As Boolean)
            Me.boIsInit = value
        End Set
    End Property

    ''' <summary>
    ''' The result depends only on Parameters, never on Current. With no Parameters, or an
    ''' ObjectGUID of Guid.Empty, the result is True; a non-empty GUID gives False. A Parameters
    ''' object of another type makes the cast throw.
    ''' </summary>
    Public Overridable ReadOnly Property isNew() As Boolean Implements IDataCRUDOperations.isNew
        Get
            'This is new when (os creating a new item) or
            'has been created as new (on sync) but not yet updated to database
            Dim booResult As Boolean = True
            'New when we have no parameters
            If Not (Me.Parameters Is Nothing) Then
                booResult = (CType(Me.Parameters, OpenDocFormEventArgs).ObjectGUID = Guid.Empty)
            End If

            Return booResult
        End Get
    End Property

    Public Overridable Property isSync() As Boolean Implements IDataCRUDOperations.isSync
        'The form-entities is synchronized when has been initialized and when the user create a new item
        'or has been succesfully synchronized with database
        Get
            Return Me.boIsSync
        End Get
        Protected Set(ByVal value As Boolean)
            Me.boIsSync = value
        End Set
    End Property

    ''' <summary>
    ''' The explicit flag is ORed with ChangeTracker.HasChanges, and reading it creates the context
    ''' if none exists. Because OnNewItem adds a Doc in the Added state, a freshly created record
    ''' already counts as modified, so UpdateItem proceeds even if the user edited nothing.
    ''' </summary>
    Public Overridable Property isModi() As Boolean Implements IDataCRUDOperations.isModi
        Get
            'The form-entities is modified when user modify any form field or
            'has been succesfully updated to database
            Dim booResult As Boolean = Me.boIsModi

            If Not (booResult) Then
                'Get the modi state in terms of changetracker
                booResult = Me.Context.ChangeTracker.HasChanges
            End If

            Return booResult
        End Get
        Protected Set(ByVal value As Boolean)
            Me.boIsModi = value
        End Set
    End Property

    ''' <summary>
    ''' Only InitializeCRUDOperations writes this flag in this file.
    ''' </summary>
    Public Overridable Property isDel() As Boolean Implements IDataCRUDOperations.isDel
        'The form-entities is marked for deletion until the user update (delete) the record from database
        Get
            Return Me.boIsDel
        End Get
        Protected Set(ByVal value As Boolean)
            Me.boIsDel = value
        End Set
    End Property

    'Methods
    Public Overridable Function Init() As Boolean Implements IDataCRUDOperations.Init
        ' Runs only until it succeeds once. While isInit is False, each call raises eSyncExternal
        ' again.
        If Not (Me.isInit) Then
            AddHandler Me.eIsModiChanged, AddressOf Me.frmCALVIVANClass_eIsModiChanged

            Me.isInit = Me.OnSyncExternal
        End If

        Return Me.isInit
    End Function

    ''' <summary>
    ''' When Current already exists, for example copied from Parameters, creation is skipped and
    ''' only eAfterNewItem runs, without checking isInit. When isInit is False and Current is
    ''' Nothing, isSync keeps its previous value, initially False, and the failure branch in Finally
    ''' reports an error.
    ''' </summary>
    Public Overridable Function NewItem() As Boolean Implements IDataCRUDOperations.NewItem
        Dim exIntercepted As Exception = Nothing

        Try
            If Me.Current Is Nothing Then
                If Me.isInit AndAlso Me.OnBeforeNewItem AndAlso Me.OnNewItem Then
                    Me.isSync = Me.OnAfterNewItem(Me.Current)
                End If
            Else
                Me.isSync = Me.OnAfterNewItem(Me.Current)
            End If
        Catch ex As Exception 'Control here any INTERCEPTED exception
            Me.isSync = False
            exIntercepted = ex
        Finally
            ' Finally runs on success, on a cancel and after a caught exception. exIntercepted is
            ' Nothing unless an exception occurred, so proErrNewItem can choose between its two
            ' error codes.
            If Not (Me.isSync) Then
                'Launch an event!
                Me.proErrNewItem(exIntercepted)
            Else
                'Connect the matadata to the source
                Me.proBindControls()
            End If
        End Try

        Return Me.isSync
    End Function

    ''' <summary>
    ''' Same pattern as NewItem, but it loads an existing Doc by the GUID in Parameters. A
    ''' successful Sync also creates the binder through proBindControls.
    ''' </summary>
    Public Overridable Function Sync() As Boolean Implements IDataCRUDOperations.Sync
        Dim exIntercepted As Exception = Nothing

        Try
            If Me.Current Is Nothing Then
                If Me.isInit AndAlso Me.OnBeforeSync() AndAlso Me.OnSync Then
                    Me.isSync = Me.OnAfterSync(Me.Current)
                End If
            Else
                Me.isSync = Me.OnAfterSync(Me.Current)
            End If
        Catch ex As Exception 'Control here any INTERCEPTED exception
            Me.isSync = False
            exIntercepted = ex
        Finally
            If Not (Me.isSync) Then
                'Launch an event!
                Me.proErrSync(exIntercepted)
            Else
                'Connect the matadata to the source
                Me.proBindControls()
            End If
        End Try

        Return Me.isSync
    End Function

    ''' <summary>
    ''' Preconditions: isInit, a pending change (isModi) and an empty result from
    ''' Binder.ValidateField. The binder exists only after a successful NewItem or Sync, because
    ''' only proBindControls creates it.
    ''' </summary>
    Public Overridable Function UpdateItem() As Boolean Implements IDataCRUDOperations.UpdateItem
        Dim exIntercepted As Exception = Nothing

        If Me.isInit AndAlso Me.isModi AndAlso String.IsNullOrEmpty(Me.Binder.ValidateField) Then
            Try
                ' Traces: if a handler cancels, isModi stays True and proErrUpdateItem(Nothing)
                ' runs, so the method returns False. If SaveChanges throws, isModi is not
                ' reassigned and the exception is reported. If the save succeeds, isModi becomes
                ' False, then OnAfterUpdate decides the result.
                If Me.OnBeforeUpdate Then
                    'Save controls data to the datasource
                    Me.Source.EndEdit()
                    'Update database using the entity
                    Me.isModi = Not (Me.OnUpdate())
                End If
            Catch ex As Exception 'Control here any INTERCEPTED exception
                ' The exception is kept for error reporting and is not rethrown, so callers see
                ' only the Boolean result.
                exIntercepted = ex
            Finally
                'Advise the isModi state changed
                Me.OnIsModiChanged()
                ' The check reads the property, so even when boIsModi is False, changes still
                ' tracked in the context keep the form marked as modified.
                If Me.isModi Then
                    'Launch an event!
                    Me.proErrUpdateItem(exIntercepted)
                Else
                    Me.isModi = Not (Me.OnAfterUpdate(Me.Current))
                End If
            End Try
        End If

        ' Also returned when the precondition fails. With a validation error and pending changes,
        ' for example, isModi is True and the result is False.
        Return Not (Me.isModi)
    End Function

    ''' <summary>
    ''' CancelEdit discards pending control edits first; then every tracked entry that is not
    ''' Unchanged is reverted. The result stays True: exceptions are logged, not rethrown, and
    ''' entries reverted before an exception stay reverted.
    ''' </summary>
    Public Overridable Function RollBack() As Boolean
        Dim booResult As Boolean = True

        Try
            'NOTE: Rollback the store from binder
            Me.Source.CancelEdit()
            'Rollback all entity changes (DO NOT DO IT FOR MASTER ENTITY)
            For Each de As DbEntityEntry In (Me.Context.ChangeTracker.Entries.Where(Function(x) x.State <> EntityState.Unchanged).ToList)
                'Raise event
                If Me.OnRollBackingEntity(de) Then
                    'Rollback the entity operation
                    Select Case de.State
                        ' ToList above takes a snapshot of the entries, because changing an
                        ' entry's State alters the tracker's set while it is being enumerated.
                        ' eRollBackingEntity can veto an individual entry.
                        Case EntityState.Deleted
                            'Pending deleted (delete operation is excecuted by context changes save), than
                            'rollback is made just making an unchanged state
                            de.State = EntityState.Unchanged
                        Case EntityState.Added
                            'Pending added record (added, never executed in database because
                            'the context saving changes op is call now), than the rollback is make
                            'just marking has detached (no save in database will be made)
                            de.State = EntityState.Detached
                        Case EntityState.Modified
                            'Original values saved in database (lookup in the Database), than
                            'the rollback is made reloading original database values into the
                            'entity modified before
                            de.CurrentValues.SetValues(de.OriginalValues)
                            ' Marking the entry Unchanged after copying OriginalValues back clears
                            ' its modified state, so a later SaveChanges sends nothing for it.
                            de.State = EntityState.Unchanged
                    End Select
                End If
            Next
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

        Return booResult
    End Function

    ''' <summary>
    ''' Raises its error only when there are pending changes, and returns whatever EventMan.Generate
    ''' returns. With no changes it returns False and queues nothing.
    ''' </summary>
    Protected Overridable Function proErrUnsaved() As Boolean
        If Me.isModi Then
            Return BaseApp.Current.EventMan.Generate(200, Me.Text)
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' binder_eValidationCompleted calls this for form-level validation. An empty message queues
    ''' nothing.
    ''' </summary>
    Protected Overridable Function proERRValidation(ByVal sErrorMessage As String) As Boolean
        If Not String.IsNullOrEmpty(sErrorMessage) Then
            Return BaseApp.Current.EventMan.Generate(201, Me.Text, sErrorMessage)
        Else
            Return False
        End If
    End Function
    Protected Overridable Function proErrNewItem() As Boolean
        Return Me.proErrNewItem(Nothing)
    End Function
    ''' <summary>
    ''' A distinct event code is used for a plain failure and for a failure caused by an exception.
    ''' Both pass Parameters.Object along with the error.
    ''' </summary>
    Protected Overridable Function proErrNewItem(ByVal ex As Exception) As Boolean
        If ex Is Nothing Then
            Return BaseApp.Current.EventMan.Generate(222, Me.Parameters.Object)
        Else
            Return BaseApp.Current.EventMan.Generate(229, ex, Me.Parameters.Object)
        End If
    End Function
    Protected Overridable Function proErrSync() As Boolean
        Return Me.proErrSync(Nothing)
    End Function
    Protected Overridable Function proErrSync(ByVal ex As Exception) As Boolean
        If ex Is Nothing Then
            Return BaseApp.Current.EventMan.Generate(212, Me.Parameters.Object)
        Else
            Return BaseApp.Current.EventMan.Generate(219, ex, Me.Parameters.Object)
        End If
    End Function
    Protected Overridable Function proErrUpdateItem() As Boolean
        Return proErrUpdateItem(Nothing)
    End Function
    ''' <summary>
    ''' Concurrency conflicts from SaveChanges get their own code, separate from other save
    ''' exceptions, so they can be reported differently.
    ''' </summary>
    Protected Overridable Function proErrUpdateItem(ByVal ex As Exception) As Boolean
        If ex Is Nothing Then
            Return BaseApp.Current.EventMan.Generate(202, Me.Parameters.Object)
        ElseIf TypeOf ex Is DbUpdateConcurrencyException Then
            Return BaseApp.Current.EventMan.Generate(210, ex, Me.Parameters.Object)
        Else
            Return BaseApp.Current.EventMan.Generate(209, ex, Me.Parameters.Object)
        End If
    End Function

    Private Sub frmCALVIVANClass_eIsModiChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    'Initialize the crud engine
    Protected Sub InitializeCRUDOperations()
        ' The constructor calls this before InitializeComponent, so the flags are in a known state
        ' before any control event can fire.
        Me.boIsInit = False
        Me.boIsSync = False
        Me.boIsModi = False
        Me.boIsDel = False
    End Sub

    ''' <summary>
    ''' The binder is created once and later NewItem or Sync calls reuse it. It is built only if
    ''' bsSource exists, which proInitControls creates outside design mode.
    ''' </summary>
    Protected Overridable Sub proBindControls()
        'Rebind the sources controls binder
        If Me.Binder Is Nothing Then 'Control are not bind to an object the bind the form to the source
            If Not (Me.Source Is Nothing) Then
                Me.Binder = New Framework.UI.Data.clVerySimpleBinder(Me, Me.Source)

                ' Field validation, form-level validation results and modification notices from
                ' the binder are routed to this form's handlers.
                AddHandler Me.Binder.eValidatedFieldValue, AddressOf Me.binder_eValidateFieldValue
                AddHandler Me.Binder.eValidationCompleted, AddressOf Me.binder_eValidationCompleted
                'NOTE: Update the control state when the source isModi state has changed
                AddHandler Me.Binder.eIsModiChanged, AddressOf Me.frmCALVIVANClass_eIsModiChanged
            End If
        End If
    End Sub
#End Region

#Region " Context e Entità corrente "

    'entities scont
    Private sConnectionKey As String = String.Empty

    ''' <summary>
    ''' proInitControls sets this from the application key, and the Parameters setter may overwrite
    ''' it. The Context getter reads it only when it first creates the context, so a later change
    ''' does not switch an existing context.
    ''' </summary>
    Public Overridable Property ConnectionKey() As String Implements IDataCRUDProperties(Of Doc, adrman).ConnectionKey
        Get
            Return Me.sConnectionKey
        End Get
        Protected Set(ByVal value As String)
            Me.sConnectionKey = value
        End Set
    End Property

    'NOTE: E' stato aggiunto questo campo, in quanto le entità sono tipizzate con il Context che usano. 
    'Creato in Get
    Protected cContext As adrman = Nothing

    ''' <summary>
    ''' The context is created lazily on first read, including reads from isModi and the grid
    ''' loaders. MustDisposeContext is then set to True, which stops the Parameters setter from
    ''' replacing this context with a caller's.
    ''' </summary>
    Public Overridable Property Context() As adrman Implements IDataCRUDProperties(Of Doc, adrman).Context
        Get
            If Me.cContext Is Nothing Then
                'New disconnected context from database
                Me.cContext = BaseApp.Current.ConnectionMan(Me.ConnectionKey).DbContextFactory.Create
                Me.MustDisposeContext = True
            End If

            Return Me.cContext
        End Get
        Protected Set(ByVal value As adrman)
            Me.cContext = value
        End Set
    End Property

    Protected cCurrent As Doc = Nothing

    'Current class -> Cast the EntityBase to this class.
    Public Overridable Property Current() As Doc Implements IDataCRUDProperties(Of Doc, adrman).Current
        Get
            Return Me.cCurrent
        End Get
        Protected Set(ByVal value As Doc)
            Me.cCurrent = value
            'Note: 
            'Update the match of the datasource
            Me.Source.DataSource = value
        End Set
    End Property
#End Region

#Region " Proprietà e Metodi di IVerySimpleBinderSource "
    Public Overridable ReadOnly Property Source() As BindingSource _
        Implements Framework.UI.Data.IVerySimpleBinderSource.Source
        Get
            Return Me.bsSource
        End Get
    End Property
#End Region

#Region " Proprietà e Metodi di ISupportFormManagerEvents "
    Dim cParameters As OpenProFormEventArgs = Nothing

    '   AppWinStyle
    Public ReadOnly Property TitleControls() As System.Windows.Forms.Control() _
      Implements Framework.App.IAppWinStyle.TitleControls
        Get
            Return New Control() {Me.uHeaderPage}
        End Get
    End Property
    ''' <summary>
    ''' Assigning Parameters can also adopt the caller's connection key, context and current Doc
    ''' when the argument implements IDataCRUDProperties(Of Doc, adrman). Both save handlers assign
    ''' new arguments here after building their child rows.
    ''' </summary>
    Public Overridable Property Parameters() As OpenProFormEventArgs Implements IFormManagerSupport(Of OpenProFormEventArgs).Parameters
        Get
            Return Me.cParameters
        End Get
        Protected Friend Set(ByVal value As OpenProFormEventArgs)
            Me.cParameters = value

            If TypeOf value Is IDataCRUDProperties(Of Doc, adrman) Then
                Dim source As IDataCRUDProperties(Of Doc, adrman) = CType(value, IDataCRUDProperties(Of Doc, adrman))

                Me.ConnectionKey = source.ConnectionKey

                ' A borrowed context is used only if this form has not yet created its own.
                ' Borrowing leaves MustDisposeContext False.
                If Not (source.Context Is Nothing) And Not Me.MustDisposeContext Then
                    Me.Context = source.Context
                End If

                ' A Current passed in through Parameters makes NewItem and Sync skip record
                ' creation or lookup and raise only their after-events.
                If Not (source.Current Is Nothing) Then
                    Me.Current = source.Current
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Always returns False without reading args.
    ''' </summary>
    Public Overridable Function ActivateWithParameters(ByVal args As OpenProFormEventArgs) As Boolean _
        Implements IFormManagerSupport(Of OpenProFormEventArgs).ActivateWithParameters
        Return False
    End Function
#End Region

#Region " Enable Controls Pattern "
    'Immediate state
    Private boEnableControls As Boolean = True

    Public Overridable Property EnableControls() As Boolean
        Get
            Return Me.boEnableControls
        End Get
        Protected Friend Set(ByVal value As Boolean)
            If Not (value = Me.boEnableControls) Then
                Me.boEnableControls = value
                For Each ctl As Control In Me.Controls
                Next
            End If
        End Set
    End Property

#End Region

#Region " Events "

    'ROLLBACK
    Protected Overridable Function OnRollBackingEntity(ByVal item As DbEntityEntry) As Boolean
        ' With no subscriber every changed entry is reverted. A subscriber sets Cancel to keep one
        ' entry's pending change.
        Dim booResult As Boolean

        If Not Me.Events("eRollBackingEntity") Is Nothing Then
            Dim e As New CancelEventArgs(Of DbEntityEntry)(item)

            'Raise event
            RaiseEvent eRollBackingEntity(Me, e)
            booResult = Not (e.Cancel)
        Else
            booResult = True
        End If

        Return booResult
    End Function

    'Raise
    Public Custom Event eRollBackingEntity As EventHandler(Of CancelEventArgs(Of DbEntityEntry))
        AddHandler(ByVal value As EventHandler(Of CancelEventArgs(Of DbEntityEntry)))
            Dim current As EventHandler(Of CancelEventArgs(Of DbEntityEntry)) = CType(Me.Events("eRollBackingEntity"), EventHandler(Of CancelEventArgs(Of DbEntityEntry)))
            If current Is Nothing Then
                Me.Events.AddHandler("eRollBackingEntity", value)
            Else
                Me.Events("eRollBackingEntity") = CType(System.Delegate.Combine(current, value), EventHandler(Of CancelEventArgs(Of DbEntityEntry)))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of CancelEventArgs(Of DbEntityEntry)))
            Dim current As EventHandler(Of CancelEventArgs(Of DbEntityEntry)) = CType(Me.Events("eRollBackingEntity"), EventHandler(Of CancelEventArgs(Of DbEntityEntry)))
            If current Is Nothing Then
                Me.Events.RemoveHandler("eRollBackingEntity", value)
            Else
                Me.Events("eRollBackingEntity") = CType(System.Delegate.Remove(current, value), EventHandler(Of CancelEventArgs(Of DbEntityEntry)))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As CancelEventArgs(Of DbEntityEntry))
            Dim handler As EventHandler(Of CancelEventArgs(Of DbEntityEntry)) = CType(Me.Events("eRollBackingEntity"), EventHandler(Of CancelEventArgs(Of DbEntityEntry)))
            If handler IsNot Nothing Then
                handler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
#End Region

#Region " Proprieta' public "
    ''' <summary>
    ''' cBinder is the binder built by proBindControls. bsSource is created in proInitControls and
    ''' is returned by Source.
    ''' </summary>
    Dim cBinder As Framework.UI.Data.clVerySimpleBinder = Nothing
    Protected bsSource As BindingSource

    'Flag of the advanced classification mode
    Dim boAdvancedMode As Boolean = False
    'Flag that triggers to dispose context
    Dim boMustDisposeContext As Boolean = False

    Public Overridable Property Binder() As Framework.UI.Data.clVerySimpleBinder Implements IVerySimpleBinderSource.Binder
        Get
            Return Me.cBinder
        End Get
        Protected Set(ByVal value As Framework.UI.Data.clVerySimpleBinder)
            Me.cBinder = value
        End Set
    End Property
#End Region

#Region " Proprieta' protected "

    ''' <summary>
    ''' Set by tabMain_Selecting. At save time it decides whether uClassAva or uClass builds the
    ''' child records. Each change also shows or hides the disclaimer box in uInfo.
    ''' </summary>
    Public Overridable Property AdvancedMode() As Boolean
        Get
            Return Me.boAdvancedMode
        End Get
        Protected Set(value As Boolean)
            If Not value = Me.boAdvancedMode Then
                Me.boAdvancedMode = value
                If Me.boAdvancedMode Then
                    Me.uInfo.BoxDisclaimer = True
                Else
                    Me.uInfo.BoxDisclaimer = False
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Becomes True when the Context getter creates the context itself, marking the context as this
    ''' form's own.
    ''' </summary>
    Protected Overridable Property MustDisposeContext() As Boolean
        Get
            Return Me.boMustDisposeContext
        End Get
        Set(ByVal value As Boolean)
            Me.boMustDisposeContext = value
        End Set
    End Property

#End Region

#Region " protected sub/function "
    ''' <summary>
    ''' Layout stays suspended until Finally, so it resumes even if initialization throws.
    ''' Exceptions are logged and the constructor continues with a partially set-up form.
    ''' </summary>
    Protected Overridable Sub proInitControls()
        Me.SuspendLayout()

        Try
            ' In design mode nothing below runs, so bsSource, the connection key and the command
            ' wiring are all missing.
            If Not (BaseApp.DesignMode) Then
                'Change the header panel
                Me.uHeaderPage.Size = New Size(Me.uHeaderPage.Width, 48)
                Me.uHeaderPage.CaptionHeight = 46
                Me.uHeaderPage.CaptionFont = New Font(Me.uHeaderPage.Font.FontFamily, 20, Me.uHeaderPage.Font.Style)
                Me.uHeaderPage.BorderStyle = BorderStyles.SingleLine

                'Form header
                Me.uHeaderPage.CaptionText = BaseApp.GetString("Classificazione rifiuto")
                ' The window title follows the localised header caption.
                Me.Text = Me.uHeaderPage.CaptionText
                'NOTE: Current application connection key
                Me.sConnectionKey = BaseApp.Current.ConnectionKey

                'Apply the application style to this form instance
                If (Not (BaseApp.Current.ThemeMan Is Nothing)) Then
                    'Get the form icon
                    Me.Icon = BaseApp.Current.ThemeMan.ApplicationIcon(ApplicationUIElement.Form)
                    'Apply the application style
                    BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
                End If

                'Create the helpprovider
                Me.hlpProv.HelpNamespace = BaseApp.HelpFile

                'NOTE: Source control initialization
                Me.bsSource = New BindingSource

                'Fix fonts
                BaseApp.FixDefaultFont(Me.Controls)

                'Setta i commands collegando a msgSender gli EventHandler per catturare gli eventi sui controlli
                Me.InitializeCommands()

            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        Finally
            Me.ResumeLayout(False)
            Me.PerformLayout()
        End Try
    End Sub
    ''' <summary>
    ''' Grid failures do not stop the wizard: if Init or Sync fails, the grid is disabled, and
    ''' exceptions are only logged. Sync reads through the form's own Context.
    ''' </summary>
    Private Sub priViewAziende()
        Try
            'Disabilita le Checkboxes
            Me.grdAziende.ColumnCheckVisible = False
            'Abilita i Radiobutton
            Me.grdAziende.ColumnRadioVisible = True
            'Abilita le Icone
            Me.grdAziende.ColumnIconVisible = True

            If Me.grdAziende.Init Then
                'Carica la Lista delle Aziende gestite
                If Not (Me.grdAziende.Sync(Me.Context)) Then
                    Me.grdAziende.Enabled = False
                End If
            Else
                Me.grdAziende.Enabled = False
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern as priViewAziende, applied to the consultants grid.
    ''' </summary>
    Private Sub priViewConsulenti()
        Try
            'Disabilita le Checkboxes
            Me.grdConsulenti.ColumnCheckVisible = False
            'Abilita i Radiobutton
            Me.grdConsulenti.ColumnRadioVisible = True
            'Abilita le Icone
            Me.grdConsulenti.ColumnIconVisible = True

            If Me.grdConsulenti.Init Then
                'Carica la Lista dei Consulenti gestiti
                If Not (Me.grdConsulenti.Sync(Me.Context)) Then
                    Me.grdConsulenti.Enabled = False
                End If
            Else
                Me.grdConsulenti.Enabled = False
            End If
        Catch ex As Exception
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try
    End Sub
#End Region

#Region " Events handlers "
    ''' <summary>
    ''' The result of uClass.Init is ignored and Cancel is never set, so Init succeeds whenever this
    ''' handler returns without throwing.
    ''' </summary>
    Private Sub frmCALVIVANClass_eSyncExternal(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.eSyncExternal
        Me.uClass.Init()
    End Sub
    ''' <summary>
    ''' Both grids are reloaded after every successful record creation, using the same context that
    ''' tracks Current.
    ''' </summary>
    Private Sub frmCALVIVANClass_eAfterNewItem(ByVal sender As Object, ByVal e As Framework.CancelEventArgs(Of Doc)) Handles Me.eAfterNewItem
        'The async load the grid
        Me.priViewAziende()

        Me.priViewConsulenti()
    End Sub
    ''' <summary>
    ''' Same grid reload as after a new item, run when an existing Doc has been loaded.
    ''' </summary>
    Private Sub frmCALVIVANClass_eAfterSync(ByVal sender As Object, ByVal e As Framework.CancelEventArgs(Of Doc)) Handles Me.eAfterSync
        'The async load the grid
        Me.priViewAziende()

        Me.priViewConsulenti()
    End Sub
    ''' <summary>
    ''' The DocScheda record is required: without it the save is cancelled and the wizard stays
    ''' open. The DocRicerca record is added only when the active control returns one.
    ''' </summary>
    Private Sub frmCALVIVANClass_eBeforeUpdate_DocScheda(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        'Recupero dati dalla tabella scheda
        Dim NewDoc As DocScheda = Nothing
        Dim NewDocRic As DocRicerca = Nothing

        ' AdvancedMode picks the control the user was last on, basic or advanced, as the source of
        ' both records. Each record is built from Current.
        If Me.AdvancedMode Then
            NewDoc = Me.uClassAva.OnNewItemDocScheda(Me.Current)
            NewDocRic = Me.uClassAva.OnNewItemDocRicerca(Me.Current)
        Else
            NewDoc = Me.uClass.OnNewItemDocScheda(Me.Current)
            NewDocRic = Me.uClass.OnNewItemDocRicerca(Me.Current)
        End If

        If Not (NewDoc Is Nothing) Then
            'Aggiunge il riferimento al Documento
            Me.Context.DocScheda.Add(NewDoc)

            If Not (NewDocRic Is Nothing) Then
                'Aggiunge il riferimento alla Classificazione
                Me.Context.DocRicerca.Add(NewDocRic)
            End If

            ' The new arguments point at the new DocScheda GUID. Assigning Parameters runs its
            ' setter, which may copy state from the arguments.
            Me.Parameters = New OpenProFormEventArgs(Me.Parameters, NewDoc.GUID)
        Else
            'Annulla l'inserimento
            e.Cancel = True
        End If
    End Sub
    Private Sub frmCALVIVANClass_eBeforeUpdate_DocRicerca(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        'Recupero dati dalla tabella scheda
        Dim NewDocRic As DocRicerca = Nothing

        ' Tipo and CI change before the record is built, and these changes to Current remain in
        ' memory even if the handler then cancels the save.
        Me.Current.Tipo = "CLA"
        Me.Current.CI = Me.Context.GetDefaultCI(Me.Current)

        If Me.AdvancedMode Then
            NewDocRic = Me.uClassAva.OnNewItemDocRicerca(Me.Current)
        Else
            NewDocRic = Me.uClass.OnNewItemDocRicerca(Me.Current)
        End If

        If Not (NewDocRic Is Nothing) Then
            'Aggiunge il riferimento alla Classificazione
            Me.Context.DocRicerca.Add(NewDocRic)

            ' The new arguments point at the Doc referenced by the new DocRicerca record rather
            ' than at a DocScheda.
            Me.Parameters = New OpenProFormEventArgs("Doc.CLA", "Doc", NewDocRic.Doc.GUID)
        Else
            'Annulla l'inserimento
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Summary fields appear one step at a time. Each field shows its value only once byPasso
    ''' reaches that field's step, and NullFieldText before then. For example, at
    ''' P4BisognaScegliereClasse the fields gated at P4 or earlier show values, while Classe, ONU
    ''' and the P6 fields still show NullFieldText. The comparisons rely on enStepType values rising
    ''' as the wizard advances.
    ''' </summary>
    Private Sub uClass_eAggiornaRiepilogo(byPasso As enStepType) Handles uClass.eAggiornaRiepilogo
        Me.uInfo.SuspendUpdate = True

        ' The secondary-hazard step updates only CPSec. It still reaches the button rule below, so
        ' the buttons are disabled at that step.
        If byPasso = enStepType.P10ScelteCPSecondarie Then
            If String.IsNullOrEmpty(Me.uClass.CaraPericoloSec) Then
                Me.uInfo.CPSec = Me.uInfo.NullFieldText
            Else
                Me.uInfo.CPSec = Me.uClass.CaraPericoloSec
            End If
        Else
            ' CALVIVAN and CERDS use a strict comparison, so they stay blank at
            ' P1BisognaScegliereCALVIVAN itself and appear only from the next step.
            Me.uInfo.CALVIVAN = If(byPasso > enStepType.P1BisognaScegliereCALVIVAN, Me.uClass.CALVIVAN, Me.uInfo.NullFieldText)
            Me.uInfo.CERDS = If(byPasso > enStepType.P1BisognaScegliereCALVIVAN, Me.uClass.CERDS, Me.uInfo.NullFieldText)
            Me.uInfo.StatoFisico = If(byPasso >= enStepType.P3BisognaScegliereCP, Me.uClass.StatoFisico, Me.uInfo.NullFieldText)
            Me.uInfo.CP = If(byPasso >= enStepType.P4BisognaScegliereClasse, Me.uClass.CaraPericolo, Me.uInfo.NullFieldText)
            If String.IsNullOrEmpty(Me.uClass.CaraPericoloSec) Then
                Me.uInfo.CPSec = Me.uInfo.NullFieldText
            Else
                Me.uInfo.CPSec = Me.uClass.CaraPericoloSec
            End If
            Me.uInfo.Classe = If(byPasso >= enStepType.P5BisognaScegliereONU, Me.uClass.Classe, Me.uInfo.NullFieldText)
            Me.uInfo.ONU = If(byPasso >= enStepType.P5BisognaScegliereONU, Me.uClass.ONU, Me.uInfo.NullFieldText)
            Me.uInfo.ONUDS = If(byPasso >= enStepType.P6ClassificazioneFinita, Me.uClass.ONUDS, Me.uInfo.NullFieldText)
            Me.uInfo.Kemler = If(byPasso >= enStepType.P6ClassificazioneFinita, Me.uClass.Kemler, Me.uInfo.NullFieldText)
            Me.uInfo.GI = If(byPasso >= enStepType.P6ClassificazioneFinita, Me.uClass.GI, Me.uInfo.NullFieldText)
            Me.uInfo.CodiceRestrizioneGalleria = If(byPasso >= enStepType.P6ClassificazioneFinita, Me.uClass.CodiceRestrizioneGalleria, Me.uInfo.NullFieldText)
            Me.uInfo.CodiceClassificazione = If(byPasso >= enStepType.P6ClassificazioneFinita, Me.uClass.CodiceClassificazione, Me.uInfo.NullFieldText)
            Me.uInfo.DisposizioniSpeciali = If(byPasso >= enStepType.P6ClassificazioneFinita, Me.uClass.DisposizioniSpeciali, Me.uInfo.NullFieldText)
            Me.uInfo.QtaEsenti = If(byPasso >= enStepType.P6ClassificazioneFinita, Me.uClass.QtaEsenti, Me.uInfo.NullFieldText)
            Me.uInfo.QtaLimitate = If(byPasso >= enStepType.P6ClassificazioneFinita, Me.uClass.QtaLimitate, Me.uInfo.NullFieldText)
        End If

        ' Both save buttons are enabled only when classification has reached
        ' P6ClassificazioneFinita.
        Me.buNewDocRifiuto.Enabled = (byPasso = enStepType.P6ClassificazioneFinita)
        Me.buNewDocRicerca.Enabled = Me.buNewDocRifiuto.Enabled
        ' Updates were suspended during the batch. They resume only while the summary panel is
        ' visible; while it is collapsed they stay suspended.
        Me.uInfo.SuspendUpdate = Me.conMain.Panel2Collapsed
    End Sub

    ''' <summary>
    ''' Selecting P4 goes through tabMain_Selecting, which copies the basic choices into the
    ''' advanced control.
    ''' </summary>
    Private Sub uClass_eRequestAva() Handles uClass.eRequestAva
        Me.tabMain.SelectedTab = Me.P4
    End Sub
    Private Sub uClassAva_eCALVIVANSelectionDetails(ByVal sender As Object, ByVal e As Framework.EventArgs(Of System.Collections.Generic.Dictionary(Of enCALVIVANColIndex, Object))) Handles uClassAva.eCALVIVANSelectionDetails
        ' Clear wipes the summary, so Divieto is saved first and restored after. An empty value
        ' defaults to "1".
        Dim Divieto As String = If(String.IsNullOrEmpty(Me.uInfo.Divieto), "1", Me.uInfo.Divieto)

        'Clear
        Me.uInfo.SuspendUpdate = True

        Me.uInfo.Clear()

        Me.uInfo.Divieto = Divieto

        Me.uInfo.StatoFisico = Me.uClassAva.StatoFisico
        Me.uInfo.CP = Me.uClassAva.CaraPericolo
        Me.uInfo.CPSec = Me.uClassAva.CaraPericoloSec

        ' When the event carries a row, CALVIVAN and CERDS come from that row; otherwise they come
        ' from the control's current values.
        If Not (e.Value Is Nothing) Then
            Me.uInfo.CALVIVAN = CStr(e.Value.Item(enCALVIVANColIndex.CALVIVAN))
            Me.uInfo.CERDS = CStr(e.Value.Item(enCALVIVANColIndex.Rifiuto))
        Else
            Me.uInfo.CALVIVAN = Me.uClassAva.CALVIVAN
            Me.uInfo.CERDS = Me.uClassAva.CERDS
        End If

        Me.uInfo.ONU = Me.uClassAva.ONU
        Me.uInfo.Classe = Me.uClassAva.Classe
        Me.uInfo.ONUDS = Me.uClassAva.ONUDS
        Me.uInfo.Kemler = Me.uClassAva.Kemler
        Me.uInfo.GI = Me.uClassAva.GI
        Me.uInfo.CodiceRestrizioneGalleria = Me.uClassAva.CodiceRestrizioneGalleria
        Me.uInfo.CodiceClassificazione = Me.uClassAva.CodiceClassificazione
        Me.uInfo.DisposizioniSpeciali = Me.uClassAva.DisposizioniSpeciali
        Me.uInfo.QtaEsenti = Me.uClassAva.QtaEsenti
        Me.uInfo.QtaLimitate = Me.uClassAva.QtaLimitate

        ' Saving is allowed only when a UN number is chosen and Divieto equals "1". Any other
        ' Divieto value disables both buttons.
        Me.buNewDocRifiuto.Enabled = (Not (String.IsNullOrEmpty(Me.uClassAva.ONU)) AndAlso Divieto = "1")
        Me.buNewDocRicerca.Enabled = Me.buNewDocRifiuto.Enabled

        Me.uInfo.SuspendUpdate = Me.conMain.Panel2Collapsed
    End Sub
    Private Sub uClassAva_eONUSelectionDetails(ByVal sender As Object, ByVal e As Framework.EventArgs(Of System.Collections.Generic.Dictionary(Of enONUColIndex, Object))) Handles uClassAva.eONUSelectionDetails
        ' Divieto comes from the selected UN row and defaults to "1" when there is no row or the
        ' column is empty.
        Dim Divieto As String = If(e.Value Is Nothing OrElse String.IsNullOrEmpty(CStr(e.Value.Item(enONUColIndex.Divieto))), "1", e.Value.Item(enONUColIndex.Divieto).ToString)

        'Clear
        Me.uInfo.SuspendUpdate = True

        Me.uInfo.Clear()

        Me.uInfo.Divieto = Divieto

        Me.uInfo.StatoFisico = Me.uClassAva.StatoFisico
        Me.uInfo.CP = Me.uClassAva.CaraPericolo
        Me.uInfo.CPSec = Me.uClassAva.CaraPericoloSec

        Me.uInfo.CALVIVAN = Me.uClassAva.CALVIVAN
        Me.uInfo.CERDS = Me.uClassAva.CERDS

        ' With no row, the fields fall back to the control's own values. With a row, each column
        ' is used directly and a null or empty value becomes String.Empty rather than
        ' NullFieldText.
        If e.Value Is Nothing Then
            Me.uInfo.ONU = Me.uClassAva.ONU
            Me.uInfo.Classe = Me.uClassAva.Classe
            Me.uInfo.ONUDS = Me.uClassAva.ONUDS
            Me.uInfo.Kemler = Me.uClassAva.Kemler
            Me.uInfo.GI = Me.uClassAva.GI
            Me.uInfo.CodiceRestrizioneGalleria = Me.uClassAva.CodiceRestrizioneGalleria
            Me.uInfo.CodiceClassificazione = Me.uClassAva.CodiceClassificazione
            Me.uInfo.DisposizioniSpeciali = Me.uClassAva.DisposizioniSpeciali
            Me.uInfo.QtaEsenti = Me.uClassAva.QtaEsenti
            Me.uInfo.QtaLimitate = Me.uClassAva.QtaLimitate
        Else
            Me.uInfo.ONU = If(String.IsNullOrEmpty(e.Value.Item(enONUColIndex.ONU)), String.Empty, e.Value.Item(enONUColIndex.ONU))
            Me.uInfo.Classe = If(String.IsNullOrEmpty(e.Value.Item(enONUColIndex.Classe)), String.Empty, e.Value.Item(enONUColIndex.Classe))
            Me.uInfo.ONUDS = If(String.IsNullOrEmpty(e.Value.Item(enONUColIndex.ONUDS)), String.Empty, e.Value.Item(enONUColIndex.ONUDS))
            Me.uInfo.Kemler = If(String.IsNullOrEmpty(e.Value.Item(enONUColIndex.KEMLER)), String.Empty, e.Value.Item(enONUColIndex.KEMLER))
            Me.uInfo.GI = If(String.IsNullOrEmpty(e.Value.Item(enONUColIndex.GI)), String.Empty, e.Value.Item(enONUColIndex.GI))
            Me.uInfo.CodiceRestrizioneGalleria = If(String.IsNullOrEmpty(e.Value.Item(enONUColIndex.CodiceRestrizioneGalleria)), String.Empty, e.Value.Item(enONUColIndex.CodiceRestrizioneGalleria))
            Me.uInfo.CodiceClassificazione = If(String.IsNullOrEmpty(e.Value.Item(enONUColIndex.CodiceClassificazione)), String.Empty, e.Value.Item(enONUColIndex.CodiceClassificazione))
            Me.uInfo.DisposizioniSpeciali = If(String.IsNullOrEmpty(e.Value.Item(enONUColIndex.DisposizioniSpeciali)), String.Empty, e.Value.Item(enONUColIndex.DisposizioniSpeciali))
            Me.uInfo.QtaEsenti = If(String.IsNullOrEmpty(e.Value.Item(enONUColIndex.QtaEsenti)), String.Empty, e.Value.Item(enONUColIndex.QtaEsenti))
            Me.uInfo.QtaLimitate = If(String.IsNullOrEmpty(e.Value.Item(enONUColIndex.QTALimitate)), String.Empty, e.Value.Item(enONUColIndex.QTALimitate))
        End If

        ' The rule is the same as for a CALVIVAN selection, but Divieto here is taken from the UN row.
        Me.buNewDocRifiuto.Enabled = (Not (String.IsNullOrEmpty(Me.uClassAva.ONU)) AndAlso Divieto = "1")
        ' The DocRicerca save button always mirrors the DocScheda button's state.
        Me.buNewDocRicerca.Enabled = Me.buNewDocRifiuto.Enabled

        ' As in the other summary handlers, updates resume only while the summary panel is
        ' visible.
        Me.uInfo.SuspendUpdate = Me.conMain.Panel2Collapsed
    End Sub
    Private Sub binder_eValidateFieldValue(ByVal sender As Object, ByVal e As FieldValueCancelEventArgs)
        ' Field names are compared after upper-casing, so the match ignores case. Every field
        ' other than GUIDP_Azienda passes through unchanged.
        Select Case e.Field.ToUpperInvariant
            Case "GUIDP_AZIENDA" 'NOTE: Validazione speciale del campo azienda
                ' A missing company counts as an error whether the value is Nothing or Guid.Empty.
                ' ValidateField turns that condition into the message stored in ErrorMessage.
                e.ErrorMessage = BaseApp.Current.EventMan.ValidateField((e.Value Is Nothing OrElse CType(e.Value, Guid) = Guid.Empty), "DOCSCHEDA.DOC", e.Field, enFieldErrorType.NullValue)
        End Select
    End Sub
    Private Sub binder_eValidationCompleted(ByVal sender As Object, ByVal e As EventArgs(Of String))
        ' A Nothing sender marks form-level validation, which goes to the error queue. Otherwise
        ' the sender is the control being validated and gets a tooltip and an error icon.
        If sender Is Nothing Then
            'Form validation: Show a message to the user
            Me.proERRValidation(e.Value)
        Else
            'Current control validation: Show a balloon near to the control
            If Not (String.IsNullOrEmpty(e.Value)) Then
                Me.tipError.IsBalloon = False
                Me.tipError.ToolTipIcon = ToolTipIcon.Warning
                Me.tipError.ToolTipTitle = BaseApp.GetString("Valore errato")
                Me.tipError.ShowAlways = True
                Me.tipError.SetToolTip(sender, e.Value)
                Me.errProv.BlinkStyle = ErrorBlinkStyle.NeverBlink
                Me.errProv.SetIconAlignment(sender, ErrorIconAlignment.MiddleLeft)
                Me.errProv.SetError(sender, e.Value)
            Else
                ' An empty message clears both the tooltip and the error icon that an earlier
                ' failed validation left on the control.
                Me.tipError.SetToolTip(sender, String.Empty)
                Me.errProv.SetError(sender, String.Empty)
            End If
        End If
    End Sub
    Private Sub tabMain_Selecting(sender As Object, e As TabControlCancelEventArgs) Handles tabMain.Selecting
        ' Only the Selecting action is handled, so other tab-change actions leave AdvancedMode
        ' unchanged. Tabs other than P1 and P4 never change it.
        If e.TabPage Is Me.P4 Then
            If e.Action = TabControlAction.Selecting Then
                'Sync the datasource
                Me.uClassAva.DataSource = Me.uClass.DataSource

                If Me.uClassAva.Init Then
                    'Set the form to the scheda values
                    Me.uClassAva.CALVIVAN = Me.uClass.CALVIVAN
                    Me.uClassAva.StatoFisico = Me.uClass.StatoFisico
                    Me.uClassAva.CaraPericolo = Me.uClass.CaraPericolo
                    Me.uClassAva.CaraPericoloSec = Me.uClass.CaraPericoloSec
                    Me.uClassAva.ONU = Me.uClass.ONU
                End If

                ' AdvancedMode is set even when uClassAva.Init fails, so saves from then on use
                ' the advanced control.
                Me.AdvancedMode = True
            End If
        ElseIf e.TabPage Is Me.P1 Then
            If e.Action = TabControlAction.Selecting Then
                Me.AdvancedMode = False
            End If
        End If
    End Sub
#End Region

#Region " Finestra utente "
    'SHARED FUNCTIONS AND EVENTS
    Public Sub New()
        'Initialize crud operations
        Me.InitializeCRUDOperations()

        ' The order matters: the CRUD flags are reset first, and proInitControls runs only after
        ' InitializeComponent because it uses the header, buttons and help provider that the
        ' designer code creates.
        Me.InitializeComponent()

        'Set the controls
        Me.proInitControls()
    End Sub
#End Region

End Class
End Namespace
