' Shows the records of one table, or of its child table, in a docked list window and routes new,
' open and delete requests to the form manager. Loading runs proInit once and then Sync, which
' turns the extra parameters into grid member, sort, key and permission settings, builds a sync
' command and fills ConsumerDataSource, the dataset the grid and the tooltip provider share. Each
' factory event is kept in the component's Events list and also calls an optional extender
' delegate when raised. Toolbar and menu clicks pass through ExecuteCommand, and application-wide
' reload requests re-run Sync when their table name matches.
Imports Jallavik.Framework
Imports Jallavik.Framework.App
Imports Jallavik.Framework.UI
Imports Jallavik.Framework.UI.DockingSuite.Docking
Imports Jallavik.Framework.UI.Icons
Imports Jallavik.Framework.UI.Menu
Imports Jallavik.Framework.UI.BaseForm
Imports Jallavik.Framework.Users
Imports Jallavik.Framework.Users.Events
Imports Jallavik.Framework.UI.List
Imports Jallavik.DataObjects.Library
Imports Jallavik.DataObjects.Library.Enums
Imports Jallavik.DataObjects.Library.Interfaces
Imports Jallavik.Macchine.Core.WinManager.Events
Imports BrightIdeasSoftware
Imports Jallavik.Macchine.Datasets
Imports Jallavik.Macchine.Core.UI
Imports System.ComponentModel

Namespace WinManager
Partial Public Class frmMan
    Inherits DockContent
    Implements IFactoryConsumerState, IFactoryConsumer, ISupportsEditExtended, IAppWinStyle

#Region "Variabili private"
    ''' <summary>
    ''' Created lazily by proInit or by the blob loader, whichever runs first, from
    ''' FactoryConfiguration and FactoryDataPath. Sync and proDelete use it without a null check, so
    ''' they depend on proInit having succeeded, which their IsInit tests guarantee.
    ''' </summary>
    Protected factory As DataObjectFactory = Nothing
    ''' <summary>
    ''' Built in the constructor only outside design mode; OnReload and the configuration handler
    ''' call it without a null check.
    ''' </summary>
    Private tipProvider As clToolTipProvider
    ''' <summary>
    ''' Icon libraries for the four sizes, fetched once in proInit and swapped into the grid when
    ''' the view mode changes: 16 pixels for List, 24 for Details and the small list, 32 for
    ''' LargeIcon, 48 for Tile.
    ''' </summary>
    Private il16 As ImageList = Nothing
    Private il24 As ImageList = Nothing
    Private il32 As ImageList = Nothing
    Private il48 As ImageList = Nothing
#End Region

#Region "Eventi"

#Region "After/Before item"
    ''' <summary>
    ''' Optional single delegate invoked after the Events-list handlers whenever eAfterNewItem is
    ''' raised. The getter is protected, so only this class and subclasses can read it, while any
    ''' caller can replace it.
    ''' </summary>
    Private deleAfterNewItemExtender As EventHandler(Of FactoryConsumerCancelEventArgs) = Nothing
    Public Overridable Property eAfterNewItemExtender As EventHandler(Of FactoryConsumerCancelEventArgs)
        Protected Get
            Return deleAfterNewItemExtender
        End Get
        Set(ByVal value As EventHandler(Of FactoryConsumerCancelEventArgs))
            deleAfterNewItemExtender = value
        End Set
    End Property
    ''' <summary>
    ''' Handlers live in the component's Events list under the key "eAfterNewItem" rather than in a
    ''' generated field. AddHandler combines a new handler with any delegate already stored, and
    ''' RemoveHandler strips it out again with Delegate.Remove, so the same handler added twice must
    ''' be removed twice.
    ''' </summary>
    Public Custom Event eAfterNewItem As EventHandler(Of FactoryConsumerCancelEventArgs) Implements IFactoryConsumer.AfterNewItem
        AddHandler(ByVal value As EventHandler(Of FactoryConsumerCancelEventArgs))
            Dim deleHandler As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Events("eAfterNewItem"), EventHandler(Of FactoryConsumerCancelEventArgs))
            If deleHandler Is Nothing Then
                Events.AddHandler("eAfterNewItem", value)
            Else
                Events("eAfterNewItem") = CType([Delegate].Combine(deleHandler, value), EventHandler(Of FactoryConsumerCancelEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of FactoryConsumerCancelEventArgs))
            Dim deleHandler As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Events("eAfterNewItem"), EventHandler(Of FactoryConsumerCancelEventArgs))
            If deleHandler Is Nothing Then
                Events.RemoveHandler("eAfterNewItem", value)
            Else
                Events("eAfterNewItem") = CType([Delegate].Remove(deleHandler, value), EventHandler(Of FactoryConsumerCancelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As FactoryConsumerCancelEventArgs)
            ' Raising runs the list handlers first and then the extender, both with the same args
            ' object, so the extender sees any Cancel already set by the handlers and may still
            ' change it.
            Dim deleHandler As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Events("eAfterNewItem"), EventHandler(Of FactoryConsumerCancelEventArgs))
            If deleHandler IsNot Nothing Then
                deleHandler.Invoke(sender, e)
            End If
            If Me.eAfterNewItemExtender IsNot Nothing Then
                Me.eAfterNewItemExtender.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
    ''' <summary>
    ''' Raises eAfterNewItem for the given row and turns the result into a go-ahead flag: True
    ''' unless a handler set Cancel. The guard tests only the Events list, so when no ordinary
    ''' handler is subscribed the extender is not invoked either and the method returns True.
    ''' </summary>
    Friend Function OnAfterNewItem(ByVal row As DataRow) As Boolean
        If Events("eAfterNewItem") IsNot Nothing Then
            Dim evt As New FactoryConsumerCancelEventArgs(row)
            RaiseEvent eAfterNewItem(Me, evt)
            Return Not evt.Cancel
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Row-less overload used by NewItem, where the new record is created in another form and is
    ''' not available to this window.
    ''' </summary>
    Friend Function OnAfterNewItem() As Boolean
        If Events("eAfterNewItem") IsNot Nothing Then
            Dim evt As New FactoryConsumerCancelEventArgs()
            RaiseEvent eAfterNewItem(Me, evt)
            Return Not evt.Cancel
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Extender for eAfterSync; same contract as the new-item extender, invoked after the list
    ''' handlers.
    ''' </summary>
    Private deleAfterSyncExtender As EventHandler(Of FactoryConsumerCancelEventArgs) = Nothing
    Public Overridable Property eAfterSyncExtender As EventHandler(Of FactoryConsumerCancelEventArgs)
        Protected Get
            Return deleAfterSyncExtender
        End Get
        Set(ByVal value As EventHandler(Of FactoryConsumerCancelEventArgs))
            deleAfterSyncExtender = value
        End Set
    End Property
    ''' <summary>
    ''' Same Events-list storage and combine/remove logic as eAfterNewItem, keyed by "eAfterSync".
    ''' </summary>
    Public Custom Event eAfterSync As EventHandler(Of FactoryConsumerCancelEventArgs) Implements IFactoryConsumer.AfterSync
        AddHandler(ByVal value As EventHandler(Of FactoryConsumerCancelEventArgs))
            Dim deleHandler As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Events("eAfterSync"), EventHandler(Of FactoryConsumerCancelEventArgs))
            If deleHandler Is Nothing Then
                Events.AddHandler("eAfterSync", value)
            Else
                Events("eAfterSync") = CType([Delegate].Combine(deleHandler, value), EventHandler(Of FactoryConsumerCancelEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of FactoryConsumerCancelEventArgs))
            Dim deleHandler As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Events("eAfterSync"), EventHandler(Of FactoryConsumerCancelEventArgs))
            If deleHandler Is Nothing Then
                Events.RemoveHandler("eAfterSync", value)
            Else
                Events("eAfterSync") = CType([Delegate].Remove(deleHandler, value), EventHandler(Of FactoryConsumerCancelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As FactoryConsumerCancelEventArgs)
            Dim deleHandler As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Events("eAfterSync"), EventHandler(Of FactoryConsumerCancelEventArgs))
            If deleHandler IsNot Nothing Then
                deleHandler.Invoke(sender, e)
            End If
            If Me.eAfterSyncExtender IsNot Nothing Then
                Me.eAfterSyncExtender.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
    ''' <summary>
    ''' Row overload of the after-sync notification; returns False only when a handler cancels.
    ''' </summary>
    Friend Function OnAfterSync(ByVal row As DataRow) As Boolean
        If Events("eAfterSync") IsNot Nothing Then
            Dim evt As New FactoryConsumerCancelEventArgs(row)
            RaiseEvent eAfterSync(Me, evt)
            Return Not evt.Cancel
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Called at the end of Sync, and its result becomes Sync's return value, so a cancelling
    ''' handler makes Sync, and through it OnReload and Load, report failure.
    ''' </summary>
    Friend Function OnAfterSync() As Boolean
        If Events("eAfterSync") IsNot Nothing Then
            Dim evt As New FactoryConsumerCancelEventArgs()
            RaiseEvent eAfterSync(Me, evt)
            Return Not evt.Cancel
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Extender for eAfterUpdate, invoked after the list handlers.
    ''' </summary>
    Private deleAfterUpdateExtender As EventHandler(Of FactoryConsumerCancelEventArgs) = Nothing
    Public Overridable Property eAfterUpdateExtender As EventHandler(Of FactoryConsumerCancelEventArgs)
        Protected Get
            Return deleAfterUpdateExtender
        End Get
        Set(ByVal value As EventHandler(Of FactoryConsumerCancelEventArgs))
            deleAfterUpdateExtender = value
        End Set
    End Property
    ''' <summary>
    ''' Stored under "eAfterUpdate"; UpdateItem in this class returns True without raising it.
    ''' </summary>
    Public Custom Event eAfterUpdate As EventHandler(Of FactoryConsumerCancelEventArgs) Implements IFactoryConsumer.AfterUpdate
        AddHandler(ByVal value As EventHandler(Of FactoryConsumerCancelEventArgs))
            Dim deleHandler As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Events("eAfterUpdate"), EventHandler(Of FactoryConsumerCancelEventArgs))
            If deleHandler Is Nothing Then
                Events.AddHandler("eAfterUpdate", value)
            Else
                Events("eAfterUpdate") = CType([Delegate].Combine(deleHandler, value), EventHandler(Of FactoryConsumerCancelEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of FactoryConsumerCancelEventArgs))
            Dim deleHandler As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Events("eAfterUpdate"), EventHandler(Of FactoryConsumerCancelEventArgs))
            If deleHandler Is Nothing Then
                Events.RemoveHandler("eAfterUpdate", value)
            Else
                Events("eAfterUpdate") = CType([Delegate].Remove(deleHandler, value), EventHandler(Of FactoryConsumerCancelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As FactoryConsumerCancelEventArgs)
            Dim deleHandler As EventHandler(Of FactoryConsumerCancelEventArgs) = CType(Events("eAfterUpdate"), EventHandler(Of FactoryConsumerCancelEventArgs))
            If deleHandler IsNot Nothing Then
                deleHandler.Invoke(sender, e)
            End If
            If Me.eAfterUpdateExtender IsNot Nothing Then
                Me.eAfterUpdateExtender.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
    ''' <summary>
    ''' Returns True unless a handler cancels; with no list subscriber nothing is raised.
    ''' </summary>
    Friend Function OnAfterUpdate(ByVal row As DataRow) As Boolean
        If Events("eAfterUpdate") IsNot Nothing Then
            Dim evt As New FactoryConsumerCancelEventArgs(row)
            RaiseEvent eAfterUpdate(Me, evt)
            Return Not evt.Cancel
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Row-less variant for callers that have no single row to report.
    ''' </summary>
    Friend Function OnAfterUpdate() As Boolean
        If Events("eAfterUpdate") IsNot Nothing Then
            Dim evt As New FactoryConsumerCancelEventArgs()
            RaiseEvent eAfterUpdate(Me, evt)
            Return Not evt.Cancel
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Extender for the cancelable pre-check run by NewItem.
    ''' </summary>
    Private deleBeforeNewItemExtender As EventHandler(Of CancelEventArgs) = Nothing
    Public Overridable Property eBeforeNewItemExtender As EventHandler(Of CancelEventArgs)
        Protected Get
            Return deleBeforeNewItemExtender
        End Get
        Set(ByVal value As EventHandler(Of CancelEventArgs))
            deleBeforeNewItemExtender = value
        End Set
    End Property
    ''' <summary>
    ''' Stored under "eBeforeNewItem" with plain CancelEventArgs, since nothing exists yet to pass
    ''' along.
    ''' </summary>
    Public Custom Event eBeforeNewItem As EventHandler(Of CancelEventArgs) Implements IFactoryConsumer.BeforeNewItem
        AddHandler(ByVal value As EventHandler(Of CancelEventArgs))
            Dim deleHandler As EventHandler(Of CancelEventArgs) = CType(Events("eBeforeNewItem"), EventHandler(Of CancelEventArgs))
            If deleHandler Is Nothing Then
                Events.AddHandler("eBeforeNewItem", value)
            Else
                Events("eBeforeNewItem") = CType([Delegate].Combine(deleHandler, value), EventHandler(Of CancelEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of CancelEventArgs))
            Dim deleHandler As EventHandler(Of CancelEventArgs) = CType(Events("eBeforeNewItem"), EventHandler(Of CancelEventArgs))
            If deleHandler Is Nothing Then
                Events.RemoveHandler("eBeforeNewItem", value)
            Else
                Events("eBeforeNewItem") = CType([Delegate].Remove(deleHandler, value), EventHandler(Of CancelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As CancelEventArgs)
            Dim deleHandler As EventHandler(Of CancelEventArgs) = CType(Events("eBeforeNewItem"), EventHandler(Of CancelEventArgs))
            If deleHandler IsNot Nothing Then
                deleHandler.Invoke(sender, e)
            End If
            If Me.eBeforeNewItemExtender IsNot Nothing Then
                Me.eBeforeNewItemExtender.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
    ''' <summary>
    ''' Gate for NewItem: returning False stops NewItem before any form is opened.
    ''' </summary>
    Friend Function OnBeforeNewItem() As Boolean
        If Events("eBeforeNewItem") IsNot Nothing Then
            Dim evt As New CancelEventArgs()
            RaiseEvent eBeforeNewItem(Me, evt)
            Return Not evt.Cancel
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Extender for the pre-sync gate.
    ''' </summary>
    Private deleBeforeSyncExtender As EventHandler(Of CancelEventArgs) = Nothing
    Public Overridable Property eBeforeSyncExtender As EventHandler(Of CancelEventArgs)
        Protected Get
            Return deleBeforeSyncExtender
        End Get
        Set(ByVal value As EventHandler(Of CancelEventArgs))
            deleBeforeSyncExtender = value
        End Set
    End Property
    ''' <summary>
    ''' Stored under "eBeforeSync"; handlers can veto the data fill of a sync.
    ''' </summary>
    Public Custom Event eBeforeSync As EventHandler(Of CancelEventArgs) Implements IFactoryConsumer.BeforeSync
        AddHandler(ByVal value As EventHandler(Of CancelEventArgs))
            Dim deleHandler As EventHandler(Of CancelEventArgs) = CType(Events("eBeforeSync"), EventHandler(Of CancelEventArgs))
            If deleHandler Is Nothing Then
                Events.AddHandler("eBeforeSync", value)
            Else
                Events("eBeforeSync") = CType([Delegate].Combine(deleHandler, value), EventHandler(Of CancelEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of CancelEventArgs))
            Dim deleHandler As EventHandler(Of CancelEventArgs) = CType(Events("eBeforeSync"), EventHandler(Of CancelEventArgs))
            If deleHandler Is Nothing Then
                Events.RemoveHandler("eBeforeSync", value)
            Else
                Events("eBeforeSync") = CType([Delegate].Remove(deleHandler, value), EventHandler(Of CancelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As CancelEventArgs)
            Dim deleHandler As EventHandler(Of CancelEventArgs) = CType(Events("eBeforeSync"), EventHandler(Of CancelEventArgs))
            If deleHandler IsNot Nothing Then
                deleHandler.Invoke(sender, e)
            End If
            If Me.eBeforeSyncExtender IsNot Nothing Then
                Me.eBeforeSyncExtender.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
    ''' <summary>
    ''' Gate in Sync: a cancel skips only the data fill; Sync still resets the permission flags,
    ''' refreshes the title and raises eAfterSync.
    ''' </summary>
    Friend Function OnBeforeSync() As Boolean
        If Events("eBeforeSync") IsNot Nothing Then
            Dim evt As New CancelEventArgs()
            RaiseEvent eBeforeSync(Me, evt)
            Return Not evt.Cancel
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Extender for the pre-update gate.
    ''' </summary>
    Private deleBeforeUpdateExtender As EventHandler(Of CancelEventArgs) = Nothing
    Public Overridable Property eBeforeUpdateExtender As EventHandler(Of CancelEventArgs)
        Protected Get
            Return deleBeforeUpdateExtender
        End Get
        Set(ByVal value As EventHandler(Of CancelEventArgs))
            deleBeforeUpdateExtender = value
        End Set
    End Property
    ''' <summary>
    ''' Stored under "eBeforeUpdate"; same combine/remove pattern as the other factory events.
    ''' </summary>
    Public Custom Event eBeforeUpdate As EventHandler(Of CancelEventArgs) Implements IFactoryConsumer.BeforeUpdate
        AddHandler(ByVal value As EventHandler(Of CancelEventArgs))
            Dim deleHandler As EventHandler(Of CancelEventArgs) = CType(Events("eBeforeUpdate"), EventHandler(Of CancelEventArgs))
            If deleHandler Is Nothing Then
                Events.AddHandler("eBeforeUpdate", value)
            Else
                Events("eBeforeUpdate") = CType([Delegate].Combine(deleHandler, value), EventHandler(Of CancelEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of CancelEventArgs))
            Dim deleHandler As EventHandler(Of CancelEventArgs) = CType(Events("eBeforeUpdate"), EventHandler(Of CancelEventArgs))
            If deleHandler Is Nothing Then
                Events.RemoveHandler("eBeforeUpdate", value)
            Else
                Events("eBeforeUpdate") = CType([Delegate].Remove(deleHandler, value), EventHandler(Of CancelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As CancelEventArgs)
            Dim deleHandler As EventHandler(Of CancelEventArgs) = CType(Events("eBeforeUpdate"), EventHandler(Of CancelEventArgs))
            If deleHandler IsNot Nothing Then
                deleHandler.Invoke(sender, e)
            End If
            If Me.eBeforeUpdateExtender IsNot Nothing Then
                Me.eBeforeUpdateExtender.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
    ''' <summary>
    ''' Returns True unless a handler cancels the update.
    ''' </summary>
    Friend Function OnBeforeUpdate() As Boolean
        If Events("eBeforeUpdate") IsNot Nothing Then
            Dim evt As New CancelEventArgs()
            RaiseEvent eBeforeUpdate(Me, evt)
            Return Not evt.Cancel
        Else
            Return True
        End If
    End Function
#End Region

#Region "Init/InitForm/Bind"
    ''' <summary>
    ''' Extender for the initialisation hook raised by proInit.
    ''' </summary>
    Private deleInitExternalExtender As EventHandler(Of CancelEventArgs) = Nothing
    Public Overridable Property eInitExternalExtender As EventHandler(Of CancelEventArgs)
        Protected Get
            Return deleInitExternalExtender
        End Get
        Set(ByVal value As EventHandler(Of CancelEventArgs))
            deleInitExternalExtender = value
        End Set
    End Property
    ''' <summary>
    ''' Stored under "eInitExternal"; handlers run once per successful initialisation attempt.
    ''' </summary>
    Public Custom Event eInitExternal As EventHandler(Of CancelEventArgs) Implements IFactoryConsumer.InitExternal
        AddHandler(ByVal value As EventHandler(Of CancelEventArgs))
            Dim deleHandler As EventHandler(Of CancelEventArgs) = CType(Events("eInitExternal"), EventHandler(Of CancelEventArgs))
            If deleHandler Is Nothing Then
                Events.AddHandler("eInitExternal", value)
            Else
                Events("eInitExternal") = CType([Delegate].Combine(deleHandler, value), EventHandler(Of CancelEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of CancelEventArgs))
            Dim deleHandler As EventHandler(Of CancelEventArgs) = CType(Events("eInitExternal"), EventHandler(Of CancelEventArgs))
            If deleHandler Is Nothing Then
                Events.RemoveHandler("eInitExternal", value)
            Else
                Events("eInitExternal") = CType([Delegate].Remove(deleHandler, value), EventHandler(Of CancelEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As CancelEventArgs)
            Dim deleHandler As EventHandler(Of CancelEventArgs) = CType(Events("eInitExternal"), EventHandler(Of CancelEventArgs))
            If deleHandler IsNot Nothing Then
                deleHandler.Invoke(sender, e)
            End If
            If Me.eInitExternalExtender IsNot Nothing Then
                Me.eInitExternalExtender.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
    ''' <summary>
    ''' Called by proInit after the factory and dataset exist; a cancel leaves IsInit False, so Load
    ''' skips Sync and disables the controls.
    ''' </summary>
    Friend Function OnInitExternal() As Boolean
        If Events("eInitExternal") IsNot Nothing Then
            Dim evt As New CancelEventArgs()
            RaiseEvent eInitExternal(Me, evt)
            Return Not evt.Cancel
        Else
            Return True
        End If
    End Function
#End Region

#Region "Sync/Update"
    ''' <summary>
    ''' Extender for eSync, invoked after the list handlers with the same command and data object.
    ''' </summary>
    Private deleSyncExtender As EventHandler(Of FactoryConsumerOperationEventArgs) = Nothing
    Public Overridable Property eSyncExtender As EventHandler(Of FactoryConsumerOperationEventArgs)
        Protected Get
            Return deleSyncExtender
        End Get
        Set(ByVal value As EventHandler(Of FactoryConsumerOperationEventArgs))
            deleSyncExtender = value
        End Set
    End Property
    ''' <summary>
    ''' Stored under "eSync"; its args carry the command and the data object rather than a cancel
    ''' flag.
    ''' </summary>
    Public Custom Event eSync As EventHandler(Of FactoryConsumerOperationEventArgs) Implements IFactoryConsumer.Sync
        AddHandler(ByVal value As EventHandler(Of FactoryConsumerOperationEventArgs))
            Dim deleHandler As EventHandler(Of FactoryConsumerOperationEventArgs) = CType(Events("eSync"), EventHandler(Of FactoryConsumerOperationEventArgs))
            If deleHandler Is Nothing Then
                Events.AddHandler("eSync", value)
            Else
                Events("eSync") = CType([Delegate].Combine(deleHandler, value), EventHandler(Of FactoryConsumerOperationEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of FactoryConsumerOperationEventArgs))
            Dim deleHandler As EventHandler(Of FactoryConsumerOperationEventArgs) = CType(Events("eSync"), EventHandler(Of FactoryConsumerOperationEventArgs))
            If deleHandler Is Nothing Then
                Events.RemoveHandler("eSync", value)
            Else
                Events("eSync") = CType([Delegate].Remove(deleHandler, value), EventHandler(Of FactoryConsumerOperationEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As FactoryConsumerOperationEventArgs)
            Dim deleHandler As EventHandler(Of FactoryConsumerOperationEventArgs) = CType(Events("eSync"), EventHandler(Of FactoryConsumerOperationEventArgs))
            If deleHandler IsNot Nothing Then
                deleHandler.Invoke(sender, e)
            End If
            If Me.eSyncExtender IsNot Nothing Then
                Me.eSyncExtender.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
    ''' <summary>
    ''' Gives handlers a last chance to adjust the command or the data object before Sync fills.
    ''' Nothing is copied back from the args into the ByRef parameters, so handlers can change the
    ''' objects but not replace them for the caller.
    ''' </summary>
    Friend Sub OnSync(ByRef command As DataObjectCommand, ByRef oggetto As IDataObject(Of DataSet))
        If Events("eSync") IsNot Nothing Then
            Dim evt As New FactoryConsumerOperationEventArgs(command, oggetto)
            RaiseEvent eSync(Me, evt)
        End If
    End Sub

    ''' <summary>
    ''' Extender for eUpdate, invoked after the list handlers.
    ''' </summary>
    Private deleUpdateExtender As EventHandler(Of FactoryConsumerOperationEventArgs) = Nothing
    Public Overridable Property eUpdateExtender As EventHandler(Of FactoryConsumerOperationEventArgs)
        Protected Get
            Return deleUpdateExtender
        End Get
        Set(ByVal value As EventHandler(Of FactoryConsumerOperationEventArgs))
            deleUpdateExtender = value
        End Set
    End Property
    ''' <summary>
    ''' Stored under "eUpdate"; same args shape as eSync.
    ''' </summary>
    Public Custom Event eUpdate As EventHandler(Of FactoryConsumerOperationEventArgs) Implements IFactoryConsumer.Update
        AddHandler(ByVal value As EventHandler(Of FactoryConsumerOperationEventArgs))
            Dim deleHandler As EventHandler(Of FactoryConsumerOperationEventArgs) = CType(Events("eUpdate"), EventHandler(Of FactoryConsumerOperationEventArgs))
            If deleHandler Is Nothing Then
                Events.AddHandler("eUpdate", value)
            Else
                Events("eUpdate") = CType([Delegate].Combine(deleHandler, value), EventHandler(Of FactoryConsumerOperationEventArgs))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of FactoryConsumerOperationEventArgs))
            Dim deleHandler As EventHandler(Of FactoryConsumerOperationEventArgs) = CType(Events("eUpdate"), EventHandler(Of FactoryConsumerOperationEventArgs))
            If deleHandler Is Nothing Then
                Events.RemoveHandler("eUpdate", value)
            Else
                Events("eUpdate") = CType([Delegate].Remove(deleHandler, value), EventHandler(Of FactoryConsumerOperationEventArgs))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As FactoryConsumerOperationEventArgs)
            Dim deleHandler As EventHandler(Of FactoryConsumerOperationEventArgs) = CType(Events("eUpdate"), EventHandler(Of FactoryConsumerOperationEventArgs))
            If deleHandler IsNot Nothing Then
                deleHandler.Invoke(sender, e)
            End If
            If Me.eUpdateExtender IsNot Nothing Then
                Me.eUpdateExtender.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
    ''' <summary>
    ''' Same shape as OnSync, for an update operation; raised only when a list handler exists.
    ''' </summary>
    Friend Sub OnUpdate(ByRef command As DataObjectCommand, ByRef oggetto As IDataObject(Of DataSet))
        If Events("eUpdate") IsNot Nothing Then
            Dim evt As New FactoryConsumerOperationEventArgs(command, oggetto)
            RaiseEvent eUpdate(Me, evt)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Command channel for toolbar and menu items. The form subscribes to it itself through the
    ''' Handles clause on frmMan_ExecuteCommand, so the list is not empty once the form is
    ''' constructed; unlike the factory events it has no extender.
    ''' </summary>
    Public Custom Event ExecuteCommand As EventHandler(Of CancelEventArgs(Of String))
        AddHandler(ByVal value As EventHandler(Of CancelEventArgs(Of String)))
            Dim deleHandler As EventHandler(Of CancelEventArgs(Of String)) = CType(Events("ExecuteCommand"), EventHandler(Of CancelEventArgs(Of String)))
            If deleHandler Is Nothing Then
                Events.AddHandler("ExecuteCommand", value)
            Else
                Events("ExecuteCommand") = CType([Delegate].Combine(deleHandler, value), EventHandler(Of CancelEventArgs(Of String)))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of CancelEventArgs(Of String)))
            Dim deleHandler As EventHandler(Of CancelEventArgs(Of String)) = CType(Events("ExecuteCommand"), EventHandler(Of CancelEventArgs(Of String)))
            If deleHandler Is Nothing Then
                Events.RemoveHandler("ExecuteCommand", value)
            Else
                Events("ExecuteCommand") = CType([Delegate].Remove(deleHandler, value), EventHandler(Of CancelEventArgs(Of String)))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As CancelEventArgs(Of String))
            Dim deleHandler As EventHandler(Of CancelEventArgs(Of String)) = CType(Events("ExecuteCommand"), EventHandler(Of CancelEventArgs(Of String)))
            If deleHandler IsNot Nothing Then
                deleHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Wraps the command name in cancelable args and reports True only if some handler ran and left
    ''' Cancel False; with no subscriber it returns False. cmd_Click ignores the result.
    ''' </summary>
    Protected Function OnExecuteCommand(ByVal sender As Object, ByVal sName As String) As Boolean
        Dim bReturn As Boolean = False
        If Events("ExecuteCommand") IsNot Nothing Then
            Dim evt As New CancelEventArgs(Of String)(sName)
            RaiseEvent ExecuteCommand(sender, evt)
            bReturn = Not evt.Cancel
        End If
        Return bReturn
    End Function
#End Region

#Region "Proprieta' di consumer dati"
    ''' <summary>
    ''' The consumer-state flags below are fixed answers for a list window: it never reports
    ''' deleted, bound, modified or new, always reports synced, and ignores writes; subclasses may
    ''' override them.
    ''' </summary>
    Public Overridable ReadOnly Property IsDel As Boolean Implements IFactoryConsumerState.IsDel
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Set by proInit once initialisation succeeds; Sync, proDelete and repeat calls to proInit
    ''' test it.
    ''' </summary>
    Private boInit As Boolean = False
    Public Overridable Property IsInit() As Boolean Implements IFactoryConsumerState.IsInit
        Get
            Return boInit
        End Get
        Set(ByVal value As Boolean)
            boInit = value
        End Set
    End Property
    Public Overridable Property IsBound As Boolean Implements IFactoryConsumerState.IsBound
        Get
            Return False
        End Get
        Protected Set(ByVal value As Boolean)
            'Do nothing
        End Set
    End Property

    Public Overridable ReadOnly Property isModi As Boolean Implements IFactoryConsumerState.isModi
        Get
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Accepted for the interface but discarded, consistent with isModi never changing.
    ''' </summary>
    Public WriteOnly Property IsModiChangedDelegate As EventHandler(Of EventArgs) Implements IFactoryConsumerState.IsModiChangedDelegate
        Set(ByVal value As EventHandler(Of EventArgs))
            'Do nothing
        End Set
    End Property
    Public Overridable Property isNew As Boolean Implements IFactoryConsumerState.isNew
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
            'Do nothing
        End Set
    End Property
    Public Overridable Property isSync As Boolean Implements IFactoryConsumerState.isSync
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
            'Do nothing
        End Set
    End Property
#End Region

#Region "Sub & Function"
    ''' <summary>
    ''' Asks the before-gate, then opens the edit form for the child table if one is set, else the
    ''' main table, passing the current extra parameters. Only a form that opens and closes with OK
    ''' counts: then eAfterNewItem runs and the form manager reload is triggered with the same args.
    ''' The return value comes from the after-event, not from the reload.
    ''' </summary>
    Public Overridable Function NewItem() As Boolean
        Dim bReturn As Boolean = False
        If OnBeforeNewItem() Then
            Dim table As String
            If String.IsNullOrEmpty(Me.DataMemberChildTable) Then
                table = Me.DataMemberTable
            Else
                table = Me.DataMemberChildTable
            End If
            ' dicExtraParameters can still be Nothing here when no parameter was ever set.
            Dim evt As New OpenProFormConsumerEventArgs(table, Me.dicExtraParameters)
            If FormManager.FormManager.Current.Open(evt) AndAlso evt.FormResult = DialogResult.OK Then
                bReturn = OnAfterNewItem()
                FormManager.FormManager.Current.OnReload(evt)
            End If

        End If
        Return bReturn
    End Function

    ''' <summary>
    ''' Idempotent set-up: the first successful call creates the factory and dataset when missing,
    ''' asks eInitExternal for permission, then builds the context menu and configures the grid's
    ''' icons; later calls skip straight to returning True. If eInitExternal cancels, it returns
    ''' False without marking the form initialised, so a later call tries again.
    ''' </summary>
    Protected Overridable Function proInit() As Boolean Implements IFactoryConsumerState.proInit
        If Not IsInit Then
            If factory Is Nothing Then
                factory = New DataObjectFactory(Me.FactoryConfiguration, Me.FactoryDataPath)
            End If
            ' At run time the constructor normally creates a typed dataset first; this plain
            ' DataSet covers the case where it did not.
            If ConsumerDataSource Is Nothing Then
                ConsumerDataSource = New DataSet
            End If
            If OnInitExternal() Then
                'Crea il menu del controllo di gestione
                Dim gridMenuStrip As ContextMenuStrip = Nothing
                ' An empty layout name leaves gridMenuStrip as Nothing, which is assigned to the
                ' grid below, so the grid then has no context menu.
                If Not String.IsNullOrEmpty(Me.GridMenuLayout) Then
                    'Create the standard menu context
                    gridMenuStrip = clContextMenuManager.CreateStrip(Me.GridMenuLayout, AddressOf cmd_Click, Me)
                End If

                'Manage icons
                If il16 Is Nothing Then
                    ' Each library is fetched only if its field is still Nothing, so a subclass
                    ' that filled one before calling this keeps its own.
                    il16 = absIconManager.Current.Library(enIconSize.Size16x16)
                End If
                If il24 Is Nothing Then
                    il24 = absIconManager.Current.Library(enIconSize.Size24x24)
                End If
                If il32 Is Nothing Then
                    il32 = absIconManager.Current.Library(enIconSize.Size32x32)
                End If
                If il48 Is Nothing Then
                    il48 = absIconManager.Current.Library(enIconSize.Size48x48)
                End If
                ' Details view starts with 24-pixel icons and tile view with 48; the view commands
                ' later swap these lists.
                grdMan.SmallImageList = il24
                grdMan.LargeImageList = il48
                grdMan.ColumnCheckVisible = False
                grdMan.ColumnIconVisible = True
                grdMan.ColumnRadioVisible = False
                grdMan.ContextMenuStrip = gridMenuStrip
            Else
                Return Me.IsInit
            End If

        End If
        Me.IsInit = True
        Return Me.IsInit
    End Function
    ''' <summary>
    ''' Returns False: no binding is done here, the grid is attached to the data through
    ''' GridTableLayout in Sync.
    ''' </summary>
    Protected Overridable Function proBindControls() As Boolean Implements IFactoryConsumerState.proBindControls
        Return False
    End Function
    ''' <summary>
    ''' Reloads the grid: reads the extra parameters into grid member, sort and permission flags,
    ''' resolves the data member and layout, builds the sync command for the main table with an
    ''' optional primary or foreign key, lets eSync handlers adjust it, and fills
    ''' ConsumerDataSource. Returns False before initialisation and otherwise whatever eAfterSync
    ''' yields.
    ''' </summary>
    Public Overridable Function Sync() As Boolean Implements IFactoryConsumerState.Sync
        Dim bReturn As Boolean = False
        If Me.IsInit Then
            ' The action button starts hidden; the edit-state handler decides whether to show it
            ' again.
            Me.tbrAction.Visible = False

            ' Missing parameters reset member and order to empty so values from a previous call do
            ' not linger.
            If Me("MEMBER") IsNot Nothing Then
                GridDataMember = Me("MEMBER").ToString
            Else
                GridDataMember = String.Empty
            End If
            If Me("ORDER") IsNot Nothing Then
                GridDataOrder = Me("ORDER").ToString
            Else
                GridDataOrder = String.Empty
            End If

            ' Each ADMIN flag defaults to True when absent, and CBool throws if a stored value
            ' cannot be converted to Boolean. CanCopy, CanDelete and CanShowProperties still
            ' return False while nothing is selected, whatever is stored here.
            If Me("ADMIN.CLO") IsNot Nothing Then
                Me.CanCopy = CBool(Me("ADMIN.CLO"))
            Else
                Me.CanCopy = True
            End If
            If Me("ADMIN.DEL") IsNot Nothing Then
                Me.CanDelete = CBool(Me("ADMIN.DEL"))
            Else
                Me.CanDelete = True
            End If
            If Me("ADMIN.NEW") IsNot Nothing Then
                Me.tbrNew.Enabled = CBool(Me("ADMIN.NEW"))
            Else
                Me.tbrNew.Enabled = True
            End If
            If Me("ADMIN.PRO") IsNot Nothing Then
                Me.CanShowProperties = CBool(Me("ADMIN.PRO"))
            Else
                Me.CanShowProperties = True
            End If
            If Me("ADMIN.MOV") IsNot Nothing Then
                Me.CanCut = CBool(Me("ADMIN.MOV"))
            Else
                Me.CanCut = True
            End If

            If Me.OnBeforeSync() Then
                ' Fallback chain for the grid member: a blank MEMBER gives way to the child table,
                ' and if that is empty too, to the main table. Example: MEMBER absent, child table
                ' empty, table "Articoli" leaves GridDataMember = "Articoli".
                If String.IsNullOrWhiteSpace(Me.GridDataMember) Then
                    Me.GridDataMember = Me.DataMemberChildTable
                End If
                If String.IsNullOrEmpty(Me.GridDataMember) Then
                    Me.GridDataMember = Me.DataMemberTable
                End If
                Me.grdMan.ColumnCheckVisible = False
                Me.grdMan.ColumnIconVisible = True
                Me.grdMan.ColumnRadioVisible = False

                ' Assigning the layout reloads the grid layout and binding and reapplies filter
                ' and sort; with GridDataMember "Articoli" the layout requested is "ARTICOLI.MAN".
                Me.GridTableLayout = Me.GridDataMember

                ' The data object is created for the main table even when the grid shows the child
                ' table; the command below names both tables.
                Dim db As IDataObject(Of DataSet) = factory.Create(Of DataSet)(Me.DataMemberTable)
                Me.KeyValue = Nothing
                Me.KeyType = enKeyType.None
                ' GUIDF is checked after GUIDP, so when both are present the foreign key wins;
                ' with neither, the command runs with no key and KeyType None.
                If Me("GUIDP") IsNot Nothing Then
                    Me.KeyValue = CType(Me("GUIDP"), Guid)
                    Me.KeyType = enKeyType.GPrimario
                End If
                If Me("GUIDF") IsNot Nothing Then
                    Me.KeyValue = CType(Me("GUIDF"), Guid)
                    Me.KeyType = enKeyType.GForeign
                End If
                ' Procedure name follows the MAN.Sync plus table pattern, e.g. "MAN.SyncArticoli"
                ' for table "Articoli".
                Dim sProcName As String = String.Format("MAN.Sync{0}", Me.DataMemberTable)
                'Chiama la sync con la data member della tabella
                Using cmd As New DataObjectCommand(sProcName, Me.KeyValue, Me.DataMemberTable, Me.DataMemberChildTable)
                    ' Clear-before-fill is switched on for the default parameter set and for each
                    ' named table, so the fill replaces rows instead of appending to the previous
                    ' load.
                    cmd.LoadParameters(String.Empty).ClearBeforeFill = True
                    If Not String.IsNullOrEmpty(Me.DataMemberTable) Then
                        cmd.LoadParameters(Me.DataMemberTable).ClearBeforeFill = True
                    End If
                    If Not String.IsNullOrEmpty(Me.DataMemberChildTable) Then
                        cmd.LoadParameters(Me.DataMemberChildTable).ClearBeforeFill = True
                    End If
                    cmd.KeyType = Me.KeyType
                    ' eSync runs after the command is fully built and right before the fill, so
                    ' handlers see the final key and table names.
                    OnSync(cmd, db)
                    db.Fill(Me.ConsumerDataSource, cmd)
                End Using
            End If
            ' These last steps run even when eBeforeSync cancelled the fill.
            Me.grdMan.BorderStyle = Windows.Forms.BorderStyle.None
            proUpdateTitle()
            bReturn = OnAfterSync()
        End If
        Return bReturn
    End Function
    ''' <summary>
    ''' A list window does no editing, so update is a no-op that reports success.
    ''' </summary>
    Public Overridable Function UpdateItem() As Boolean Implements IFactoryConsumerState.UpdateItem
        Return True
    End Function
#End Region

#Region "Proprieta' dichiarate implements da consumer dati"
    ''' <summary>
    ''' Empty by default, as is FactoryDataPath; subclasses return the configuration and data path
    ''' handed to the DataObjectFactory.
    ''' </summary>
    Protected Overridable ReadOnly Property FactoryConfiguration As String Implements IFactoryConsumer.FactoryConfiguration
        Get
            Return String.Empty
        End Get
    End Property
    ''' <summary>
    ''' Optional child table; when set it takes precedence over DataMemberTable for new items,
    ''' properties, deletes and titles, while the sync command still goes through the main table's
    ''' data object.
    ''' </summary>
    Private sDataMemberChildTable As String = String.Empty
    Public Overridable Property DataMemberChildTable As String Implements IFactoryConsumer.DataMemberChildTable
        Get
            Return sDataMemberChildTable
        End Get
        Set(ByVal value As String)
            sDataMemberChildTable = value
        End Set
    End Property

    ''' <summary>
    ''' Main table name; it drives the factory object, sync procedure name, persist string, title
    ''' and reload matching, and Load does no data work while it is empty.
    ''' </summary>
    Private sDataMemberTable As String = String.Empty
    Public Overridable Property DataMemberTable As String Implements IFactoryConsumerState.DataMemberTable, IFactoryConsumer.DataMemberTable
        Get
            Return sDataMemberTable
        End Get
        Set(ByVal value As String)
            sDataMemberTable = value
        End Set
    End Property

    Protected Overridable ReadOnly Property FactoryDataPath As String Implements IFactoryConsumer.FactoryDataPath
        Get
            Return String.Empty
        End Get
    End Property

    ''' <summary>
    ''' Shared between the grid and the tooltip provider, which receives this instance in the
    ''' constructor; Sync fills it and the blob loader adds rows to it.
    ''' </summary>
    Private dsConsumerDataSource As DataSet = Nothing
    Public Property ConsumerDataSource As DataSet Implements IFactoryConsumer.ConsumerDataSource
        Get
            Return dsConsumerDataSource
        End Get
        Protected Set(ByVal value As DataSet)
            dsConsumerDataSource = value
        End Set
    End Property

    ''' <summary>
    ''' Reset to Nothing and then set by Sync from GUIDP or GUIDF on each sync; CI exposes it as
    ''' text.
    ''' </summary>
    Private objKeyValue As Object = Nothing
    Public Property KeyValue As Object Implements IFactoryConsumerState.KeyValue, IFactoryConsumer.KeyValue
        Get
            Return objKeyValue
        End Get
        Set(ByVal value As Object)
            objKeyValue = value
        End Set
    End Property

    ''' <summary>
    ''' Stays None unless Sync found GUIDP or GUIDF; copied onto each sync command.
    ''' </summary>
    Private byKeyType As enKeyType = enKeyType.None
    Public Property KeyType As enKeyType Implements IFactoryConsumerState.KeyType
        Get
            Return byKeyType
        End Get
        Set(ByVal value As enKeyType)
            byKeyType = value
        End Set
    End Property
    ''' <summary>
    ''' Empty string when no key is set, otherwise the key's ToString, e.g. a Guid in its default
    ''' 36-character form.
    ''' </summary>
    Public Overridable ReadOnly Property CI As String Implements IFactoryConsumerState.CI
        Get
            If Me.KeyValue IsNot Nothing Then
                Return Me.KeyValue.ToString()
            Else
                Return String.Empty
            End If
        End Get
    End Property
    ''' <summary>
    ''' Reads the grid's current selection directly, so it follows the user's selection rather than
    ''' the last sync.
    ''' </summary>
    Public Overridable ReadOnly Property SelectedGUID As Object Implements IFactoryConsumerState.SelectedGUID
        Get
            Return Me.grdMan.SelectedGUID
        End Get
    End Property

#End Region

#Region "Proprieta' sulla sincronizzazione e visualizzazione"
#Region "Gestione Abilitazione dei controlli"
    ''' <summary>
    ''' Enables or locks the form's controls in bulk; the walk runs only when the value actually
    ''' changes, so setting the same value twice does nothing.
    ''' </summary>
    Private boEnableControls As Boolean = True
    Public Overridable Property EnableControls As Boolean
        Get
            Return Me.boEnableControls
        End Get
        Set(ByVal value As Boolean)
            If Not value = Me.boEnableControls Then
                Me.boEnableControls = value
                Dim ctrl As Control
                For Each ctrl In Me.Controls
                    Me.priLoopEnable(ctrl)
                Next
            End If
        End Set
    End Property
#End Region

#Region "DataMember, Layout e parametri Extra"
    ''' <summary>
    ''' Table shown by the grid; set by Sync and used when the layout binds the data source.
    ''' </summary>
    Private sGridDataMember As String = String.Empty
    Public Overridable Property GridDataMember As String
        Get
            Return Me.sGridDataMember
        End Get
        Set(ByVal value As String)
            Me.sGridDataMember = value
        End Set
    End Property
    ''' <summary>
    ''' Row filter for the grid's binding source; it takes effect the next time GridTableLayout is
    ''' assigned.
    ''' </summary>
    Private sGridDataFilter As String = String.Empty
    Public Overridable Property GridDataFilter As String
        Get
            Return Me.sGridDataFilter
        End Get
        Set(ByVal value As String)
            Me.sGridDataFilter = value
        End Set
    End Property
    ''' <summary>
    ''' Sort expression from the ORDER parameter; like the filter, it reaches the grid when
    ''' GridTableLayout is assigned.
    ''' </summary>
    Private sGridDataOrder As String = String.Empty
    Public Overridable Property GridDataOrder As String
        Get
            Return Me.sGridDataOrder
        End Get
        Set(ByVal value As String)
            Me.sGridDataOrder = value
        End Set
    End Property
    ''' <summary>
    ''' Stored with the .MAN suffix; comparing the normalised name lets repeat syncs with the same
    ''' member skip the layout reload.
    ''' </summary>
    Private sGridTableLayout As String = String.Empty
    Public Overridable Property GridTableLayout As String
        Get
            Return Me.sGridTableLayout
        End Get
        Set(value As String)
            ' Names without the suffix are upper-cased and suffixed: "Articoli" becomes
            ' "ARTICOLI.MAN". A name already ending in ".MAN" is kept as given, case included; the
            ' value must not be Nothing, as EndsWith is called on it.
            If Not value.EndsWith(".MAN") Then
                value = String.Concat(value.ToUpperInvariant, ".MAN")
            End If

            ' On a new name the grid is cleared and unbound first; the field and binding are
            ' updated only if LoadLayout succeeds, so a failed load leaves the grid empty with the
            ' old name stored, and the next assignment of the new name tries again.
            If Not Me.sGridTableLayout = value Then
                Me.grdMan.CleanLayout()
                Me.grdMan.SetDataSource(Nothing, String.Empty)
                If Me.grdMan.LoadLayout(value) Then
                    Me.sGridTableLayout = value
                    Me.grdMan.SetDataSource(Me.ConsumerDataSource, Me.GridDataMember)
                End If
            End If
            ' Filter and sort are reapplied on every assignment, even when the layout did not
            ' change, which is how a changed ORDER reaches the grid on a repeat sync.
            If Not Me.GridDataFilter = grdMan.BindingSourceFilter Then
                grdMan.BindingSourceFilter = Me.GridDataFilter
            End If
            If Not Me.GridDataOrder = Me.grdMan.BindingSourceInstance.Sort Then
                Me.grdMan.BindingSourceInstance.Sort = Me.GridDataOrder
            End If
        End Set
    End Property
    ''' <summary>
    ''' Default context menu layout name passed to clContextMenuManager in proInit; an empty value
    ''' means no menu.
    ''' </summary>
    Private sGridMenuLayout As String = "GEN.MAN.EDIT"
    Public Overridable Property GridMenuLayout As String
        Get
            Return Me.sGridMenuLayout
        End Get
        Protected Set(value As String)
            Me.sGridMenuLayout = value
        End Set
    End Property
    ''' <summary>
    ''' Backing store for the default property, created on first write, so Me("KEY") reads and
    ''' writes it; Sync, proUpdateTitle and NewItem all read from it.
    ''' </summary>
    Private dicExtraParameters As Dictionary(Of String, Object) = Nothing
    Public Overridable Default Property ExtraParameters(ByVal sKey As String) As Object Implements IFactoryConsumerState.ExtraParameters
        Get
            ' A missing key and an absent dictionary both give Nothing, which is why callers test
            ' for Nothing instead of catching failed lookups.
            Dim objRet As Object = Nothing
            If Me.dicExtraParameters IsNot Nothing AndAlso Me.dicExtraParameters.Count > 0 Then
                If Not Me.dicExtraParameters.TryGetValue(sKey, objRet) Then
                    objRet = Nothing
                End If
            End If
            Return objRet
        End Get
        Set(ByVal value As Object)
            ' Assigning Nothing to an empty or Nothing key discards every parameter, e.g. Me("") =
            ' Nothing. Any other pair is added or overwritten; an empty key with a value is stored
            ' under "", and a Nothing key with a value reaches the dictionary, which rejects null
            ' keys.
            If String.IsNullOrEmpty(sKey) And value Is Nothing Then
                If Not Me.dicExtraParameters Is Nothing Then
                    Me.dicExtraParameters.Clear()
                    Me.dicExtraParameters = Nothing
                End If
            Else
                ' Add on first write of a key, overwrite afterwards: setting "ORDER" twice keeps
                ' only the last value.
                If Me.dicExtraParameters Is Nothing Then
                    Me.dicExtraParameters = New Dictionary(Of String, Object) From {{sKey, value}}
                ElseIf Not Me.dicExtraParameters.ContainsKey(sKey) Then
                    Me.dicExtraParameters.Add(sKey, value)
                Else
                    Me.dicExtraParameters(sKey) = value
                End If
            End If
        End Set
    End Property
#End Region

#End Region

#Region "Sub & Function"
    ''' <summary>
    ''' Clears the tooltip provider before re-syncing; the wait-cursor object is disposed when the
    ''' Using block ends, even if Sync throws.
    ''' </summary>
    Public Overridable Function OnReload() As Boolean
        Dim bRet As Boolean = False
        Using New clWaitCursor
            Me.tipProvider.Clear()
            bRet = Me.Sync()
        End Using
        Return bRet
    End Function
    ''' <summary>
    ''' Does nothing and returns False in this class, so the Alt+double-click and action commands
    ''' only do work in subclasses that override it.
    ''' </summary>
    Public Overridable Function ActionItem() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' Identifies this content when the docking layout is saved; table "Articoli" with no child
    ''' table gives "frmMan,Articoli,".
    ''' </summary>
    Protected Overrides Function GetPersistString() As String
        Return "frmMan," & DataMemberTable & "," & DataMemberChildTable
    End Function
    'Sub che elimina l'elemento correntemente selezionato
    Protected Overridable Function proDelete() As Boolean
        ' Deletes the selected record through the factory for the child table when set, else the
        ' main table; returns True once Execute returns without throwing, and False only before
        ' initialisation.
        Dim bReturn As Boolean = False
        If Me.IsInit Then
            Dim tableName As String = String.Empty

            'Set the name of the table
            If String.IsNullOrEmpty(Me.DataMemberChildTable) Then
                tableName = Me.DataMemberTable
            Else
                tableName = Me.DataMemberChildTable
            End If

            'Get the selected guid 
            Dim gui As Guid = Me.grdMan.SelectedGUID

            'Get the data object and delete the record
            Dim db As IDataObject(Of DataSet) = factory.Create(tableName)
            ' Example: table "Articoli" and a selected Guid give "DeleteArticoli(" followed by the
            ' Guid text and ")"; the Guid is also passed to the command as its key.
            Dim sProcName As String = String.Format("Delete{0}({1})", tableName, gui.ToString())
            Using cmd As New DataObjectCommand(sProcName, gui, tableName, "Statistiche")
                db.Execute(Me.ConsumerDataSource, cmd)
            End Using
            bReturn = True
        End If

        Return bReturn
    End Function

    ''' <summary>
    ''' Window and tab title come from TitleWin when set, otherwise from the localized "Gestione"
    ''' text followed by the child table name, or by the main table name when there is no child
    ''' table.
    ''' </summary>
    Protected Overridable Sub proUpdateTitle()
        Dim sTitle As String = String.Empty
        If Me("TitleWin") Is Nothing Then
            sTitle = BaseApp.GetString("Gestione")
            If Not Me.DataMemberChildTable = String.Empty Then
                ' The two texts are concatenated directly; no separator is added here.
                sTitle = sTitle & Me.DataMemberChildTable
            Else
                sTitle = sTitle & Me.DataMemberTable
            End If
        Else
            sTitle = Me("TitleWin").ToString
        End If
        Me.Text = sTitle
        Me.TabText = sTitle

        ' TitleBig both fills and shows the big title panel; without it the panel is hidden.
        If Me("TitleBig") IsNot Nothing Then
            Me.labJunk.Text = Me("TitleBig").ToString
            Me.panTitolo.Visible = True
        Else
            Me.panTitolo.Visible = False
        End If

        If Me("ICON32") IsNot Nothing Then
            ' ICON32 must hold an Image for this cast to succeed; without it the built-in resource
            ' icon is used.
            Me.picIco.BackgroundImage = CType(Me("ICON32"), Image)
        Else
            Me.picIco.BackgroundImage = Global.Jallavik.Macchine.Core.Resources.Resources.CEM4v4s32
        End If

    End Sub
    ''' <summary>
    ''' Prepares the confirmation message for a delete: items the grid flags as system items go
    ''' through proERRDeleteSYS, others generate event 203, both carrying the selected item's CI.
    ''' Delete shows the message only when this returns True.
    ''' </summary>
    Protected Overridable Function proERRDelete() As Boolean
        If grdMan.SelectedISSYS Then
            Return proERRDeleteSYS()
        Else
            Return BaseApp.Current.EventMan.Generate(203, grdMan.SelectedCI)
        End If
    End Function
    ''' <summary>
    ''' Generates event 204 with the selected item's CI for system items.
    ''' </summary>
    Protected Overridable Function proERRDeleteSYS() As Boolean
        Return BaseApp.Current.EventMan.Generate(204, grdMan.SelectedCI)
    End Function

    ''' <summary>
    ''' Recursive walk: a control with any Tag is toggled and its children are not visited; an
    ''' untagged control is treated only as a container whose children are examined.
    ''' </summary>
    Private Sub priLoopEnable(ByRef ctrlRef As Control)
        If Not ctrlRef Is Nothing Then
            If ctrlRef.Tag IsNot Nothing Then
                'Esegue la procedura solo se nel Tag del controllo sono presenti i tag per la visibilita'
                Me.priEnableCTRL(ctrlRef)
            Else
                If Not ctrlRef.Controls Is Nothing Then
                    Dim ctrl As Control
                    For Each ctrl In ctrlRef.Controls
                        Me.priLoopEnable(ctrl)
                    Next
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Text boxes become read-only instead of disabled, so their text stays readable and
    ''' selectable; other controls are enabled or disabled.
    ''' </summary>
    Private Sub priEnableCTRL(ByVal ctrl As Control)
        If TypeOf ctrl Is TextBox Then
            CType(ctrl, TextBox).ReadOnly = Not Me.EnableControls
        Else
            ctrl.Enabled = Me.EnableControls
        End If
    End Sub
#End Region

#Region "Eventi"
    ''' <summary>
    ''' The form's own toolbars are shown only while the window floats; docked, both bars are
    ''' hidden.
    ''' </summary>
    Private Sub frmMan_DockStateChanged(sender As Object, e As EventArgs) Handles Me.DockStateChanged
        Me.barFile.Visible = Me.DockState = DockState.Float
        Me.barMain.Visible = Me.DockState = DockState.Float
    End Sub
    ''' <summary>
    ''' Refreshes the action button each time the edit state is queried: when ActionVisible, it
    ''' picks the selected row's 24-pixel icon if the icon manager finds one (index 0 or more), else
    ''' the default open icon, and captions it with the selected item's CI. ActionVisible is False
    ''' in this class, so here the button ends up hidden.
    ''' </summary>
    Private Sub frmMan_GettingISupportsEditState(sender As Object, e As EventArgs(Of enEditMenuState)) Handles Me.GettingISupportsEditState
        If Me.ActionVisible Then
            Dim icona As Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrOpenFs24
            Dim sAZ As String = BaseApp.GetString("Apri")
            Dim sTT As String = BaseApp.GetString("Apre la finestra di documento per l'elemento selezionato")
            Me.tbrAction.Enabled = Me.CanShowAction

            ' Only a DataRowView selection carries a row icon and a specific caption; any other
            ' selection keeps the generic icon and "Apri" text.
            If Me.grdMan.SelectedObject IsNot Nothing AndAlso TypeOf Me.grdMan.SelectedObject Is DataRowView Then
                Dim DataRow As DataRow = CType(Me.grdMan.SelectedObject, DataRowView).Row
                If DataRow IsNot Nothing Then
                    Dim iIndex As Integer = absIconManager.Current.GetIconIndexFromLibraryForRow(DataRow)
                    If iIndex >= 0 Then
                        icona = absIconManager.Current.Library(enIconSize.Size24x24).Images(iIndex)
                    End If
                    sAZ = BaseApp.GetStringFormat("Apri '{0}'", Me.grdMan.SelectedCI)
                End If
            End If
            ' Icon, caption and tooltip are reassigned on every query, so a selection change shows
            ' up the next time the edit state is requested.
            Me.tbrAction.Image = icona
            Me.tbrAction.Text = sAZ
            Me.tbrAction.ToolTipText = sTT
        End If
        Me.tbrAction.Visible = Me.ActionVisible
    End Sub

    ''' <summary>
    ''' Initialises and syncs only outside design mode and only when a main table is set; if either
    ''' step fails, or no table is set, the tagged controls are disabled. The reload and
    ''' configuration handlers are registered in every non-design case and removed again in
    ''' FormClosing.
    ''' </summary>
    Private Sub frmMan_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim bGridInit As Boolean = False
        If Not Me.DesignMode Then
            If Not String.IsNullOrEmpty(Me.DataMemberTable) Then
                Using New clWaitCursor
                    If Me.proInit() Then
                        bGridInit = Me.Sync()
                    End If
                End Using
            End If
            If Not bGridInit Then
                Me.EnableControls = False
            End If
            ' Registered by method reference; FormClosing removes an equal delegate built the same
            ' way, and delegates to the same method on the same instance compare equal, so the two
            ' calls must stay in step.
            BaseApp.Current.AddCustomHandler(Of FormManager.Events.OpenDocFormEventArgs)("Reload", New EventHandler(Of FormManager.Events.OpenDocFormEventArgs)(AddressOf BaseApp_Reload))
            AddHandler clUtente.CurrentUser.ChangingConfiguration, AddressOf CurrentUser_ChangingConfiguration
        End If
    End Sub
    ''' <summary>
    ''' Dispatches by the clicked item or by its name in e.Value, so callers can pass either the
    ''' item itself or just a command string. View switches always succeed; only NewItem and
    ''' ActionItem can fail, and a failure sets Cancel.
    ''' </summary>
    Private Sub frmMan_ExecuteCommand(ByVal sender As Object, ByVal e As CancelEventArgs(Of String)) Handles Me.ExecuteCommand
        Dim bReturn As Boolean = True
        Dim boShowProblem As Boolean = False

        If sender Is Me.tbrNew OrElse sender Is Me.mnuFileNew OrElse e.Value = "mnuAdd" Then
            bReturn = Me.NewItem()
        ElseIf sender Is Me.tbrAction OrElse e.Value = "mnuAction" Then
            bReturn = Me.ActionItem()
        ElseIf sender Is Me.mnuViewTiles OrElse sender Is Me.mnuDropTiles OrElse e.Value = "mnuViewTitles" Then
            ' Tile view uses the 48-pixel list and large icons the 32-pixel list, while list view
            ' uses 16 and details 24; layout is suspended around each change so the grid redraws
            ' once.
            tbrView.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrViewTiless24
            Me.grdMan.SuspendLayout()
            Me.grdMan.LargeImageList = Me.il48
            Me.grdMan.View = Windows.Forms.View.Tile
            Me.grdMan.ResumeLayout()
        ElseIf sender Is Me.mnuViewIcons OrElse sender Is Me.mnuDropIcons OrElse e.Value = "mnuViewIcons" Then
            tbrView.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrViewIconss24
            Me.grdMan.SuspendLayout()
            Me.grdMan.LargeImageList = Me.il32
            Me.grdMan.View = Windows.Forms.View.LargeIcon
            Me.grdMan.ResumeLayout()
        ElseIf sender Is Me.mnuViewList OrElse sender Is Me.mnuDropList OrElse e.Value = "mnuViewList" Then
            tbrView.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrViewLists24
            Me.grdMan.SuspendLayout()
            Me.grdMan.SmallImageList = Me.il16
            Me.grdMan.View = Windows.Forms.View.List
            Me.grdMan.ResumeLayout()
        ElseIf sender Is Me.mnuViewDetails OrElse sender Is Me.mnuDropDetails OrElse e.Value = "mnuViewDetails" Then
            tbrView.Image = Global.Jallavik.Macchine.Core.Resources.Resources.tbrViewDetailss24
            Me.grdMan.SuspendLayout()
            Me.grdMan.SmallImageList = Me.il24
            Me.grdMan.View = Windows.Forms.View.Details
            Me.grdMan.ResumeLayout()
        End If

        ' Cancel tells OnExecuteCommand whether the command succeeded.
        If Not bReturn Then
            e.Cancel = True
            If boShowProblem Then
                BaseApp.Current.EventMan.Display()
            End If
        Else
            e.Cancel = False
        End If

    End Sub
    ''' <summary>
    ''' Unregisters what Load registered, so the application and the current user no longer
    ''' reference this closed form.
    ''' </summary>
    Private Sub frmMan_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        BaseApp.Current.RemoveCustomHandler(Of FormManager.Events.OpenDocFormEventArgs)("Reload", New EventHandler(Of FormManager.Events.OpenDocFormEventArgs)(AddressOf BaseApp_Reload))
        RemoveHandler clUtente.CurrentUser.ChangingConfiguration, AddressOf CurrentUser_ChangingConfiguration
    End Sub
    ''' <summary>
    ''' Every listed toolbar and menu item funnels into ExecuteCommand with its Name as the command
    ''' string; the sender must be a ToolStripItem for the cast to succeed.
    ''' </summary>
    Private Sub cmd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tbrNew.Click, mnuFileNew.Click, mnuViewTiles.Click, mnuViewIcons.Click, mnuViewList.Click, mnuViewDetails.Click, mnuDropTiles.Click, mnuDropIcons.Click, mnuDropList.Click, mnuDropDetails.Click, tbrAction.Click
        'finestre di MAN e PRO forms
        Me.OnExecuteCommand(sender, CType(sender, ToolStripItem).Name)
    End Sub
    ''' <summary>
    ''' Double clicks only: Alt alone runs the action, any other modifier state opens the properties
    ''' form, and nothing happens while CanShowProperties is False, e.g. with no selection. Alt
    ''' combined with another key does not equal Keys.Alt and so opens properties.
    ''' </summary>
    Private Sub grdMan_CellClick(sender As Object, e As CellClickEventArgs) Handles grdMan.CellClick
        If e.ClickCount = 2 Then
            If Me.CanShowProperties Then
                If e.ModifierKeys = Keys.Alt Then
                    Me.ActionItem()
                Else
                    Me.ShowProperties()
                End If
            End If
        End If

    End Sub
    Private Sub grdMan_CellCustomToolTipShowing(sender As Object, e As ToolTipShowingEventArgs) Handles grdMan.CellCustomToolTipShowing
    End Sub
    ''' <summary>
    ''' Fetches a blob on demand for the tooltip: if the fraBLOB table lacks a row with that key, it
    ''' is filled with ClearBeforeFill off, so earlier blobs stay and each key is loaded once. Any
    ''' exception, including a missing fraBLOB table or primary key, is logged and reported back as
    ''' Cancel.
    ''' </summary>
    Private Sub tipProvider_LoadingBlob(sender As Object, e As CancelEventArgs(Of Guid))
        Try
            If Me.ConsumerDataSource.Tables("fraBLOB").Rows.Find(e.Value) Is Nothing Then
                If factory Is Nothing Then
                    factory = New DataObjectFactory(Me.FactoryConfiguration, Me.FactoryDataPath)
                End If
                Using cmd As New DataObjectCommand("FillBlob", e.Value, "fraBLOB")
                    Dim db As IDataObject(Of DataSet) = factory.Create(Of DataSet)("fraBLOB", True)
                    ' The fetch uses the "Lite" configuration entry and a foreign-key lookup on
                    ' the requested Guid.
                    cmd.LoadParameters(String.Empty).Configuration("Lite") = "LITE"
                    cmd.LoadParameters(String.Empty).ClearBeforeFill = False
                    cmd.KeyType = enKeyType.GForeign
                    db.Fill(Me.ConsumerDataSource, cmd)
                End Using

            End If
            e.Cancel = False
        Catch ex As Exception
            e.Cancel = True
            BaseApp.Current.GlobalLogger.Append(ex)
        End Try

    End Sub

    ''' <summary>
    ''' An empty object name reloads every open management window; otherwise only windows showing
    ''' that table as main or child table reload.
    ''' </summary>
    Public Sub BaseApp_Reload(sender As Object, e As FormManager.Events.OpenDocFormEventArgs)
        If String.IsNullOrEmpty(e.Object) OrElse e.Object = Me.DataMemberTable OrElse e.Object = Me.DataMemberChildTable Then
            Me.OnReload()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the tooltip verbosity in step with the user's configuration; only the verbosity key is
    ''' handled, and its new value is converted with CByte.
    ''' </summary>
    Public Sub CurrentUser_ChangingConfiguration(sender As clUtente, e As ChangingConfigurationCancelEventArgs)
        If e.Key = "CEM48D.View.TipVerbosity" Then
            Me.tipProvider.TipVerbosity = CByte(e.NewValue)
        End If
    End Sub
#End Region

#Region "New factory"
    ''' <summary>
    ''' After designer set-up, fixes the docking order, then outside design mode applies font and
    ''' theme, creates the typed dataset shared with the tooltip provider, hooks blob loading, and
    ''' sets tooltip verbosity from the user configuration.
    ''' </summary>
    Public Sub New()
        MyBase.New

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
        ' Z-order decides docking: controls at higher indexes are laid out first, so the file bar,
        ' main bar and title panel take their edges before the grid at index 0 is laid out.
        Me.Controls.SetChildIndex(Me.grdMan, 0)
        Me.Controls.SetChildIndex(Me.panTitolo, 1)
        Me.Controls.SetChildIndex(Me.barMain, 2)
        Me.Controls.SetChildIndex(Me.barFile, 3)
        Me.barFile.ImageScalingSize = New Size(16, 16)
        If Not BaseApp.DesignMode Then
            BaseApp.FixDefaultFont(Me.Controls)
            If BaseApp.Current.ThemeMan IsNot Nothing Then
                BaseApp.Current.ThemeMan.ApplyApplicationStyle(Me)
            End If

            'Crea il provider del tooltip
            If tipProvider Is Nothing Then
                ' The verbosity setting is read as text; an unparsable or out-of-range value
                ' leaves the provider's own default.
                Dim sVerbosita As String = clUtente.CurrentUser.Configurazione("CEM48D.View.TipVerbosity")
                If Me.ConsumerDataSource Is Nothing Then
                    Me.ConsumerDataSource = New Jallavik.Macchine.Datasets.cemfuDataSet
                End If
                Me.tipProvider = New clToolTipProvider(Me.ConsumerDataSource)
                AddHandler Me.tipProvider.LoadingBlob, AddressOf Me.tipProvider_LoadingBlob
                Me.grdMan.CustomToolTip = Me.tipProvider.GetToolTipInstance()
                'Imposta la verbosita'
                If Decimal.TryParse(sVerbosita, Nothing) Then
                    Dim iIndex As Integer = CInt(sVerbosita)
                    If iIndex >= 0 AndAlso iIndex <= 3 Then
                        Me.tipProvider.TipVerbosity = CByte(iIndex)
                    End If
                End If
            End If
        End If
    End Sub
#End Region

#Region "Base class for ICutCopyPasteSupport"
#Region "Properties"
    ''' <summary>
    ''' The flag stored from ADMIN.CLO applies only while the grid has items and a selection;
    ''' otherwise copying is reported as unavailable.
    ''' </summary>
    Private boCanCopy As Boolean = True
    Public Overridable Property CanCopy As Boolean Implements ICutCopyPasteSupport.CanCopy
        Get
            If Me.grdMan.Items.Count > 0 AndAlso Me.grdMan.SelectedItems.Count > 0 Then
                Return Me.boCanCopy
            Else
                Return False
            End If
        End Get
        Protected Set(ByVal value As Boolean)
            Me.boCanCopy = value
        End Set
    End Property

    ''' <summary>
    ''' Stored from ADMIN.MOV, but the getter returns False whatever is stored.
    ''' </summary>
    Private boCanCut As Boolean = True
    Public Overridable Property CanCut As Boolean Implements ICutCopyPasteSupport.CanCut
        Get
            Return False
        End Get
        Protected Set(ByVal value As Boolean)
            Me.boCanCut = value
        End Set
    End Property
    ''' <summary>
    ''' Delete is offered only with a selection and when ADMIN.DEL allowed it; Delete itself checks
    ''' this first.
    ''' </summary>
    Private boCanDelete As Boolean = True
    Public Overridable Property CanDelete As Boolean Implements ICutCopyPasteSupport.CanDelete
        Get
            If Me.grdMan.Items.Count > 0 AndAlso Me.grdMan.SelectedItems.Count > 0 Then
                Return Me.boCanDelete
            Else
                Return False
            End If
        End Get
        Protected Set(ByVal value As Boolean)
            Me.boCanDelete = value
        End Set
    End Property
    Public ReadOnly Property CanPaste As Boolean Implements ICutCopyPasteSupport.CanPaste
        Get
            Return False
        End Get
    End Property
    Public ReadOnly Property CanRedo As Boolean Implements ICutCopyPasteSupport.CanRedo
        Get
            Return False
        End Get
    End Property
    Public ReadOnly Property CanSelectAll As Boolean Implements ICutCopyPasteSupport.CanSelectAll
        Get
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Also drives CanShowAction and the double-click handling, so with no selection neither
    ''' properties nor action are reachable.
    ''' </summary>
    Private boCanShowProperties As Boolean = True
    Public Overridable Property CanShowProperties As Boolean Implements ICutCopyPasteSupport.CanShowProperties
        Get
            If Me.grdMan.Items.Count > 0 AndAlso Me.grdMan.SelectedItems.Count > 0 Then
                Return Me.boCanShowProperties
            Else
                Return False
            End If
        End Get
        Protected Set(ByVal value As Boolean)
            Me.boCanShowProperties = value
        End Set
    End Property
    Public ReadOnly Property CanUndo As Boolean Implements ICutCopyPasteSupport.CanUndo
        Get
            Return False
        End Get
    End Property
#End Region

#Region "Subs"
    Public Overridable Sub Copy() Implements ICutCopyPasteSupport.Copy

    End Sub
    Public Sub Cut() Implements ICutCopyPasteSupport.Cut
        ' Non eseguo nulla
    End Sub
    ''' <summary>
    ''' Builds the confirmation event, shows it, and proceeds only on a Yes answer; if proERRDelete
    ''' returns False no dialog appears, result stays None and nothing is deleted. A failed delete
    ''' shows the pending events instead of reloading.
    ''' </summary>
    Public Overridable Sub Delete() Implements ICutCopyPasteSupport.Delete
        If Me.CanDelete Then
            Dim result As DialogResult = Windows.Forms.DialogResult.None
            'Get the click caption and text
            If Me.proERRDelete() Then
                result = BaseApp.Current.EventMan.Display()
            End If
            If result = DialogResult.Yes Then
                If Not Me.proDelete Then
                    BaseApp.Current.EventMan.Display()
                Else
                    ' After a successful delete the affected table, child table first as in
                    ' proDelete, is reloaded through the form manager with Guid.Empty.
                    FormManager.FormManager.Current.OnReload(If(String.IsNullOrEmpty(Me.DataMemberChildTable), Me.DataMemberTable, Me.DataMemberChildTable), Guid.Empty)
                End If

            End If

        End If
    End Sub
    Public Sub Paste() Implements ICutCopyPasteSupport.Paste
        'Sezione vuota
    End Sub
    Public Sub Redo() Implements ICutCopyPasteSupport.Redo
        ' Sto is not supported

    End Sub
    Public ReadOnly Property RedoVisible As Boolean Implements ICutCopyPasteSupport.RedoVisible
        Get
            Return False
        End Get
    End Property
    Public Sub SelectAll() Implements ICutCopyPasteSupport.SelectAll
        'Sezione vuota
    End Sub
    ''' <summary>
    ''' Opens the edit form for the selected record of the child table when set, else the main
    ''' table; a Guid.Empty selection is ignored, and a reload is requested only when that form
    ''' closes with OK.
    ''' </summary>
    Public Overridable Sub ShowProperties() Implements ICutCopyPasteSupport.ShowProperties
        If Me.CanShowProperties Then
            Dim gui As Guid = grdMan.SelectedGUID
            If Not gui = Guid.Empty Then
                Dim table As String
                If String.IsNullOrEmpty(Me.DataMemberChildTable) Then
                    table = Me.DataMemberTable
                Else
                    table = Me.DataMemberChildTable
                End If
                Dim evt As New OpenProFormConsumerEventArgs(table, gui)
                If FormManager.FormManager.Current.Open(evt) AndAlso evt.FormResult = DialogResult.OK Then
                    FormManager.FormManager.Current.OnReload(evt)
                End If
            End If

        End If
    End Sub
    Public Sub Undo() Implements ICutCopyPasteSupport.Undo
        ' Sto is not supported

    End Sub
    Public ReadOnly Property UndoVisible As Boolean Implements ICutCopyPasteSupport.UndoVisible
        Get
            Return False
        End Get
    End Property

#End Region
#End Region

#Region "Action Implementation"
    ''' <summary>
    ''' False in this class, which keeps the action button hidden; a subclass that offers an action
    ''' overrides this together with ActionItem.
    ''' </summary>
    Public Overridable ReadOnly Property ActionVisible As Boolean Implements IAppWinStyle.ActionVisible
        Get
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Follows CanShowProperties, so the action button is enabled only with a selection.
    ''' </summary>
    Public Overridable ReadOnly Property CanShowAction As Boolean
        Get
            Return Me.CanShowProperties
        End Get
    End Property
    ''' <summary>
    ''' Exposes the title panel to the application styling as the window's title controls.
    ''' </summary>
    Public ReadOnly Property TitleControls As Control() Implements IAppWinStyle.TitleControls
        Get
            Return New Control() {Me.panTitolo}
        End Get
    End Property
#End Region

#Region "Le istruzioni END possono essere rimosse, pertanto non modificare l'aspetto del codice."
    ''' <summary>
    ''' Edit-state query event kept in the Events list under "GettingISupportsEditState" and serving
    ''' both interfaces; unlike the factory events it has no extender, and the form's own handler
    ''' subscribes through Handles.
    ''' </summary>
    Public Custom Event GettingISupportsEditState As EventHandler(Of EventArgs(Of enEditMenuState)) Implements ISupportsEdit.GettingISupportsEditState, ISupportsEditExtended.GettingISupportsEditState
        AddHandler(ByVal value As EventHandler(Of EventArgs(Of enEditMenuState)))
            Dim deleHandler As EventHandler(Of EventArgs(Of enEditMenuState)) = CType(Events("GettingISupportsEditState"), EventHandler(Of EventArgs(Of enEditMenuState)))
            If deleHandler Is Nothing Then
                Events.AddHandler("GettingISupportsEditState", value)
            Else
                Events("GettingISupportsEditState") = CType([Delegate].Combine(deleHandler, value), EventHandler(Of EventArgs(Of enEditMenuState)))
            End If
        End AddHandler
        RemoveHandler(ByVal value As EventHandler(Of EventArgs(Of enEditMenuState)))
            Dim deleHandler As EventHandler(Of EventArgs(Of enEditMenuState)) = CType(Events("GettingISupportsEditState"), EventHandler(Of EventArgs(Of enEditMenuState)))
            If deleHandler Is Nothing Then
                Events.RemoveHandler("GettingISupportsEditState", value)
            Else
                Events("GettingISupportsEditState") = CType([Delegate].Remove(deleHandler, value), EventHandler(Of EventArgs(Of enEditMenuState)))
            End If
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs(Of enEditMenuState))
            Dim deleHandler As EventHandler(Of EventArgs(Of enEditMenuState)) = CType(Events("GettingISupportsEditState"), EventHandler(Of EventArgs(Of enEditMenuState)))
            If deleHandler IsNot Nothing Then
                deleHandler.Invoke(sender, e)
            End If
        End RaiseEvent
    End Event
    ''' <summary>
    ''' Raises the edit-state query only when a handler exists; the sender passed on is the
    ''' ISupportsEdit argument, not necessarily this form.
    ''' </summary>
    Protected Overridable Sub OnGettingISupportsEditState(ByVal sender As ISupportsEdit, ByVal state As enEditMenuState) Implements ISupportsEditExtended.OnGettingISupportsEditState
        If Events("GettingISupportsEditState") IsNot Nothing Then
            Dim evt As New EventArgs(Of enEditMenuState)(state)
            RaiseEvent GettingISupportsEditState(CType(sender, Object), evt)
        End If
    End Sub
#End Region
End Class
End Namespace
